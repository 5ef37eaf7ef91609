// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceFieldAddedEventHandler (outside code that can't be had): the handler of a field added to the query
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void DatasourceFieldAddedEventHandler(QueryBuilder sender, UnionSubQuery unionSubQuery, DataSource datasource, MetadataField field, CriteriaItem criteriaItem);
}
