// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject (outside code that can't be had): a table or view of the database's metadata.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataObject
    {
    }
}
