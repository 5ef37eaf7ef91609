// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SubQuery (outside code that can't be had): a sub-query of a query.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SubQuery
    {
    }
}
