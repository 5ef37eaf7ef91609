// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataFieldList (outside code that can't be had): the columns of a metadata table.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataFieldList : System.Collections.Generic.List<MetadataField>
    {
    }
}
