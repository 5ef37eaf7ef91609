// Stands in for Janus.Windows.UI.Dock.UIPanelLayout: a saved panel layout.
namespace Janus.Windows.UI.Dock
{

    public class UIPanelLayout
    {
    }
}
