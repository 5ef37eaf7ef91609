// Stands in for the table description a lookup's CriteriaColumn.Entity gives (outside code that can't be had): the
// table a criterion's field belongs to, by name.
namespace Act.Framework.Database
{
    public class TableInfo
    {
        internal TableInfo(string name) { Name = name; }

        /// <summary>The table's name (Contact, Company, Group, Opportunity ...).</summary>
        public string Name { get; private set; }

        public override string ToString() { return Name; }
    }
}
