// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SQLExpressionItem (outside code that can't be had): an SQL expression of a query.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SQLExpressionItem
    {
        /// <summary>The expression text, as set.</summary>
        public string Text { get; set; }

        public string SimpleSQL(object options) { return Text ?? ""; }
    }
}
