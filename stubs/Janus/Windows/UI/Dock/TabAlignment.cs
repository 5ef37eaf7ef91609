// Stands in for Janus.Windows.UI.Dock.TabAlignment: the side of a panel group its tabs sit on.
namespace Janus.Windows.UI.Dock
{
    public enum TabAlignment
    {
        Top,
        Bottom,
        Left,
        Right
    }
}
