// Stands in for Janus.Windows.UI.Dock.TabDisplayMode: what the tab of an auto-hidden panel shows.
namespace Janus.Windows.UI.Dock
{
    public enum TabDisplayMode
    {
        ImageAndText,
        TextOnly,
        ImageOnly,
        ToolTipText
    }
}
