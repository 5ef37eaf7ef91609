// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataContainer (outside code that can't be had): the database's metadata (tables, views, relations).
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataContainer
    {
    }
}
