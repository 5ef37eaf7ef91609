// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery (outside code that can't be had): one SELECT of a query's UNION.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class UnionSubQuery
    {
    }
}
