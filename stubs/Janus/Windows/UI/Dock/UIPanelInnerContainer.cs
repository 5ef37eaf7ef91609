// Stands in for Janus.Windows.UI.Dock.UIPanelInnerContainer: the client panel of a UIPanel.
namespace Janus.Windows.UI.Dock
{

    public class UIPanelInnerContainer : System.Windows.Forms.Panel
    {
    }
}
