// Stands in for the padding of Janus.Windows.UI.Dock.UIPanelManager.PanelPadding: the space around docked panels, kept as set.
namespace Janus.Windows.UI.Dock
{
    public class PanelPadding
    {
        public int Left { get; set; }
        public int Top { get; set; }
        public int Right { get; set; }
        public int Bottom { get; set; }
    }
}
