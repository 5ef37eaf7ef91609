// Stands in for Janus.Data.IJanusCondition (outside code that can't be had): a filter condition, or a group
// of conditions, of a Janus filter.
namespace Janus.Data
{
    public interface IJanusCondition
    {
    }
}
