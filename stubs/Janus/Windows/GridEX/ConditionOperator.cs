// Stands in for Janus.Windows.GridEX.ConditionOperator: how a filter condition compares a column with its value.
// The values are those the rules the project stores by number take (0 Equal, 2 GreaterThan for its "Total > ..."
// rules, 5 LessThanOrEqualTo, 8 BeginsWith, 9 EndsWith, 14 IsNull for its "... is Empty" rules, ...).
namespace Janus.Windows.GridEX
{
    public enum ConditionOperator
    {
        Equal,
        NotEqual,
        GreaterThan,
        GreaterThanOrEqualTo,
        LessThan,
        LessThanOrEqualTo,
        Contains,
        NotContains,
        BeginsWith,
        EndsWith,
        Between,
        NotBetween,
        IsEmpty,
        NotIsEmpty,
        IsNull,
        NotIsNull,
        In,
        NotIn,
        NotBeginsWith,
        NotEndsWith,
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
