// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics (outside code that can't be had): the tables and columns a query uses.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class QueryStatistics
    {
        public System.Collections.Generic.List<OutputColumn> OutputColumns { get; } = new System.Collections.Generic.List<OutputColumn>();
        public System.Collections.Generic.List<StatisticsDatabaseObject> UsedDatabaseObjects { get; } = new System.Collections.Generic.List<StatisticsDatabaseObject>();
        public System.Collections.Generic.List<MetadataField> UsedDatabaseObjectColumns { get; } = new System.Collections.Generic.List<MetadataField>();
    }
}
