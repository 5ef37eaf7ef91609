// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.Query (outside code that can't be had): a parsed query.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class Query
    {
    }
}
