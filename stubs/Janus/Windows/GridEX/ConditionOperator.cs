// Stands in for Janus.Windows.GridEX.ConditionOperator: how a filter condition compares a column with its value.
namespace Janus.Windows.GridEX
{
    public enum ConditionOperator
    {
        Equal,
        NotEqual,
        Contains,
        BeginsWith,
        Between,
        NotBetween,
        GreaterThan,
        GreaterThanOrEqualTo,
        LessThan,
        LessThanOrEqualTo,
        NotContains,
        EndsWith,
        NotEndsWith,
        NotBeginsWith,
        IsEmpty,
        NotIsEmpty,
        IsNull,
        NotIsNull,
        In,
        NotIn,
        Like,
        NotLike,
        IsNotNull,
        /// <summary>No comparison chosen (a filter-row cell whose column offers none).</summary>
        None,
        /// <summary>The names other versions give GreaterThan and LessThan.</summary>
        Greater = GreaterThan,
        Less = LessThan
    }
}
