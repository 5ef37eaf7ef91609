// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTable (outside code that can't be had): a table of the metadata
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataTable : MetadataObject
    {
    }
}
