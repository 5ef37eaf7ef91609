// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.ConditionType (outside code that can't be had): where a criterion applies
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum ConditionType
    {
        Where,
        Having
    }
}
