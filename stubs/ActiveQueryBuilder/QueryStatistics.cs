// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics (outside code that can't be had): the tables and columns a query uses.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class QueryStatistics
    {
    }
}
