// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SQLContext (outside code that can't be had): the SQL settings a query part is built with
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SQLContext
    {
        /// <summary>The settings SQL for the server is built with (as set).</summary>
        public object SQLBuilderExpressionForServer { get; set; }
    }
}
