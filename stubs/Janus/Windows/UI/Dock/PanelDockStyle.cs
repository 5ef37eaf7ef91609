// Stands in for Janus.Windows.UI.Dock.PanelDockStyle: where a panel docks.
namespace Janus.Windows.UI.Dock
{

    public enum PanelDockStyle
    {
        Left,
        Right,
        Top,
        Bottom,
        Fill,
        Floating
    }
}
