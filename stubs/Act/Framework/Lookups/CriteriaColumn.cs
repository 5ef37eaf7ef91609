// Stands in for Act.Framework.Lookups.CriteriaColumn (outside code that can't be had): the field a lookup criterion tests.
namespace Act.Framework.Lookups
{
    public class CriteriaColumn
    {
        /// <summary>The column of the stand-in's table the field is stored in.</summary>
        internal readonly string Column;
        internal CriteriaColumn(string column) { Column = column; }

        /// <summary>The table of the field (where the column was found by its table).</summary>
        internal CriteriaColumn(string column, string table) { Column = column; Entity = new Act.Framework.Database.TableInfo(table); }

        /// <summary>The table the field belongs to (Contact where no table was given).</summary>
        public Act.Framework.Database.TableInfo Entity { get; private set; } = new Act.Framework.Database.TableInfo("Contact");

        /// <summary>The field's name as the lookup dialog shows it (the stand-in's column name).</summary>
        public string DisplayName { get { return Column; } }
        public override string ToString() { return Column; }
    }
}
