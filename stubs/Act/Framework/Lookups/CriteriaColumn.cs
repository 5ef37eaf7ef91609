// Stands in for Act.Framework.Lookups.CriteriaColumn (outside code that can't be had): the field a lookup criterion tests.
namespace Act.Framework.Lookups
{
    public class CriteriaColumn
    {
        /// <summary>The column of the stand-in's table the field is stored in.</summary>
        internal readonly string Column;
        internal CriteriaColumn(string column) { Column = column; }

        /// <summary>The field's name as the lookup dialog shows it (the stand-in's column name).</summary>
        public string DisplayName { get { return Column; } }
        public override string ToString() { return Column; }
    }
}
