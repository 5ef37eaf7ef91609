// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SQLFromSource (outside code that can't be had): a table of a query's FROM clause.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SQLFromSource
    {
    }
}
