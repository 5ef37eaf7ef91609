// Stands in for Janus.Windows.Schedule.LogicalOperator (outside code that can't be had): how a filter condition joins the next one.
namespace Janus.Windows.Schedule
{
    public enum LogicalOperator
    {
        And,
        AndOp,
        Or,
        StartGroup,
        EndGroup
    }
}
