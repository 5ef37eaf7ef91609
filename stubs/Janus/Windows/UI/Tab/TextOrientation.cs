// Stands in for Janus.Windows.UI.Tab.TextOrientation: the direction of the tab texts.
namespace Janus.Windows.UI.Tab
{
    public enum TextOrientation { Default, Horizontal, Vertical, VerticalRotateRight }
}
