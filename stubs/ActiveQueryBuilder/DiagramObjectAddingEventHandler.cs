// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DiagramObjectAddingEventHandler (outside code that can't be had): the handler of a query builder event that may abort it
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public delegate void DiagramObjectAddingEventHandler(SQLFromSource fromObject, System.Drawing.Point pos, ref bool abort);
}
