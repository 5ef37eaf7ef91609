// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceGroup (outside code that can't be had): the tables of one FROM clause.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class DatasourceGroup
    {
    }
}
