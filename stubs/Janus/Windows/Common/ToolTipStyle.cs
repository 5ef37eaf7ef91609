// Stands in for Janus.Windows.Common.ToolTipStyle: how a super tip is drawn.
namespace Janus.Windows.Common
{
    public enum ToolTipStyle
    {
        Standard,
        Balloon,
        Office2003,
        NotificationWithSubtitle,
        JanusStandaloneSuperTip
    }
}
