// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource (outside code that can't be had): a table or view put on the query builder.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class DataSource : ControlOwner
    {
        /// <summary>The fields of the object the data source shows.</summary>
        public MetadataFieldList Fields { get; } = new MetadataFieldList();

        /// <summary>The name the data source has in the query (its object name, as set).</summary>
        public string DataSourceName { get; set; } = "";

        /// <summary>The name the query gives the data source: its alias, else its object name.</summary>
        public string NameInQuery { get { return string.IsNullOrEmpty(Alias) ? DataSourceName : Alias; } }
        public string Alias { get; set; } = "";
    }
}
