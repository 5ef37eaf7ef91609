// Stands in for Janus.Windows.GridEX.GroupMode (outside code that can't be had): how group rows start.
namespace Janus.Windows.GridEX
{
    public enum GroupMode
    {
        Default,
        Collapsed,
        Expanded,
        DefaultExpand
    }
}
