// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.OutputColumn (outside code that can't be had): a column of the query result
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class OutputColumn
    {
        public string ColumnName { get; set; }
        public string ObjectAlias { get; set; } = "";
        public string Expression { get; set; } = "";
        public string ExpressionAlias { get; set; } = "";
    }
}
