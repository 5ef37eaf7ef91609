// Stands in for Janus.Windows.GridEX.LogicalOperator: how a filter condition joins the one before it.
namespace Janus.Windows.GridEX
{
    public enum LogicalOperator
    {
        And,
        Or
    }
}
