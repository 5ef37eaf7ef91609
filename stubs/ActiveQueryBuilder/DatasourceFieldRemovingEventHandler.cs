// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceFieldRemovingEventHandler (outside code that can't be had): the handler of a field about to leave the query, which may abort it
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void DatasourceFieldRemovingEventHandler(QueryBuilder sender, UnionSubQuery unionSubQuery, DataSource datasource, MetadataField field, ref bool abort);
}
