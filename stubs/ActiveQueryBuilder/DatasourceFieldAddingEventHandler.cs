// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceFieldAddingEventHandler (outside code that can't be had): the handler of a field about to join the query, which may abort it.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void DatasourceFieldAddingEventHandler(QueryBuilder sender, UnionSubQuery unionSubQuery, DataSource datasource, MetadataField field, ref bool abort);
}
