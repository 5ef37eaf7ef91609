// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.LinkCreatingEventHandler (outside code that can't be had): the handler of a query builder event that may abort it
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void LinkCreatingEventHandler(QueryBuilder sender, UnionSubQuery unionSubQuery, DataSource fromDatasource, MetadataField fromField, DataSource toDatasource, MetadataField toField, MetadataRelation correspondingMetadataRelation, ref bool abort);
}
