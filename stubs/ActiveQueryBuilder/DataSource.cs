// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource (outside code that can't be had): a table or view put on the query builder.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class DataSource
    {
    }
}
