// Stands in for Janus.Data.LogicalOperator (outside code that can't be had): how a filter condition joins
// the one before it.
namespace Janus.Data
{
    public enum LogicalOperator
    {
        And,
        Or,
        /// <summary>Not joined yet (the first condition of a group).</summary>
        None
    }
}
