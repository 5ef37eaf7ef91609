// Stands in for Janus.Windows.Schedule.ConditionOperator (outside code that can't be had): how a format or filter condition compares a field with its values.
namespace Janus.Windows.Schedule
{
    public enum ConditionOperator
    {
        BeginsWith,
        Contains,
        DoesNotContain,
        Equal,
        GreaterThan,
        GreaterThanOrEqualTo,
        IsEmpty,
        IsNull,
        LessThan,
        LessThanOrEqualTo,
        Like,
        NotContains,
        NotIsNull,
        NotLike
    }
}
