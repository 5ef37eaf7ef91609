// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObjectEventHandler (outside code that can't be had): the handler called when the fields of a metadata object are loaded.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void MetadataObjectEventHandler(MetadataContainer sender, MetadataObject metadataObject);
}
