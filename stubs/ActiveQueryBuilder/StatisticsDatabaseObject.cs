// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.StatisticsDatabaseObject (outside code that can't be had): a database object a query uses
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class StatisticsDatabaseObject
    {
        public StatisticsDatabaseObject(MetadataObject metadataObject) { MetadataObject = metadataObject; }

        public MetadataObject MetadataObject { get; }

        public MetadataQualifiedName FullName { get { return MetadataObject.FullName; } }
    }
}
