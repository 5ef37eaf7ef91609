// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery (outside code that can't be had): one SELECT of a query's UNION.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class UnionSubQuery : ControlOwner
    {
        public CriteriaList CriteriaList { get; } = new CriteriaList();

        /// <summary>The FROM clause: the data sources and their links.</summary>
        public DatasourceGroup FromClause { get; } = new DatasourceGroup();

        /// <summary>Adds a data source for the named object to the FROM clause.</summary>
        public DataSource AddObject(string name)
        {
            var source = new DataSource { Caption = name, SQL = name };
            FromClause.Add(source);
            return source;
        }

        /// <summary>Raised by EditProps: the properties of the part are to be edited.</summary>
        public event System.EventHandler PropertiesEditing;

        public void EditProps() { PropertiesEditing?.Invoke(this, System.EventArgs.Empty); }
    }
}
