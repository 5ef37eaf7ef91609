// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem (outside code that can't be had): one column line of a query's criteria list.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class CriteriaItem
    {
    }
}
