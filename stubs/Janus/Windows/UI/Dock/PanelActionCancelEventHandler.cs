// Stands in for Janus.Windows.UI.Dock.PanelActionCancelEventHandler.
namespace Janus.Windows.UI.Dock
{

    public delegate void PanelActionCancelEventHandler(object sender, PanelActionCancelEventArgs e);
}
