// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.UnionGroup (outside code that can't be had): a group of a query's UNION.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class UnionGroup
    {
    }
}
