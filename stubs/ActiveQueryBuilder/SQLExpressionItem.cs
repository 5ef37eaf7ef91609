// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SQLExpressionItem (outside code that can't be had): an SQL expression of a query.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SQLExpressionItem
    {
    }
}
