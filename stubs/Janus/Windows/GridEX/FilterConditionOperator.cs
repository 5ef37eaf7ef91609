// Stands in for Janus.Windows.GridEX.FilterConditionOperator (outside code that can't be had): the comparison a
// column's filter-row cell starts with.
namespace Janus.Windows.GridEX
{
    public enum FilterConditionOperator
    {
        Equal,
        NotEqual,
        Contains,
        BeginsWith,
        EndsWith,
        GreaterThan,
        GreaterThanOrEqualTo,
        LessThan,
        LessThanOrEqualTo
    }
}
