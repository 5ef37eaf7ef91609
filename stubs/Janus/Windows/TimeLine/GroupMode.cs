// Stands in for Janus.Windows.TimeLine.GroupMode (outside code that can't be had): whether the groups show expanded.
namespace Janus.Windows.TimeLine
{
    public enum GroupMode
    {
        AllExpanded,
        AllCollapsed
    }
}
