// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.LinkPainterMSSQL (outside code that can't be had): draws the links of a query diagram in the SQL Server manner
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class LinkPainterMSSQL
    {
        public LinkPainterMSSQL(QueryBuilder queryBuilder) { QueryBuilder = queryBuilder; }

        public QueryBuilder QueryBuilder { get; }
    }
}
