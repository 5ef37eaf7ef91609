// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.ControlOwner (outside code that can't be had): the owner of the query builder's parts.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class ControlOwner
    {
    }
}
