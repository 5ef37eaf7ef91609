// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataFilter (outside code that can't be had): the filter of the objects the metadata tree shows
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataFilter : System.Collections.Generic.List<string>
    {
    }
}
