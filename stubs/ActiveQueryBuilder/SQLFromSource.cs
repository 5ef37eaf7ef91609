// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SQLFromSource (outside code that can't be had): a table of a query's FROM clause.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SQLFromSource
    {
        /// <summary>The table or view the source stands for.</summary>
        public MetadataObject MetadataObject { get; set; }
    }
}
