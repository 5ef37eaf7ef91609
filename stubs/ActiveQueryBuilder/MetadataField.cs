// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField (outside code that can't be had): a column of a metadata table.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataField
    {
    }
}
