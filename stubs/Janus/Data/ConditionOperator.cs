// Stands in for Janus.Data.ConditionOperator: how a filter condition compares a field with its value.
namespace Janus.Data
{
    public enum ConditionOperator
    {
        Equal,
        NotEqual,
        Contains,
        NotContains,
        BeginsWith,
        EndsWith,
        Between,
        GreaterThan,
        GreaterThanOrEqualTo,
        LessThan,
        LessThanOrEqualTo,
        IsEmpty,
        NotIsEmpty,
        IsNull,
        NotIsNull
    }
}
