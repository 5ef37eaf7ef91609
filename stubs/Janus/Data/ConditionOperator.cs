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
        NotIsNull,
        NotBetween,
        /// <summary>The names other versions give Equal and NotEqual.</summary>
        EqualTo = Equal,
        NotEqualTo = NotEqual,
        /// <summary>The value is one of a list (Value1 holds the list).</summary>
        In = NotBetween + 1,
        NotIn
    }
}
