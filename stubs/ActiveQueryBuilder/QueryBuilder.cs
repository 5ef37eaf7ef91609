// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder (outside code that can't be had): the visual query builder control; it keeps the query's SQL.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class QueryBuilder : System.Windows.Forms.Control
    {
        public string SQL { get; set; } = "";
        public QueryStatistics QueryStatistics { get; } = new QueryStatistics();
    }
}
