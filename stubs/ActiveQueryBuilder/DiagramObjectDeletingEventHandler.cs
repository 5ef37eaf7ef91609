// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DiagramObjectDeletingEventHandler (outside code that can't be had): the handler of a query builder event that may abort it
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void DiagramObjectDeletingEventHandler(UnionSubQuery query, DataSource datasource, ref bool abort);
}
