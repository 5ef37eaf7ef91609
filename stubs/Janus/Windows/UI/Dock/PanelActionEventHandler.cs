// Stands in for Janus.Windows.UI.Dock.PanelActionEventHandler.
namespace Janus.Windows.UI.Dock
{

    public delegate void PanelActionEventHandler(object sender, PanelActionEventArgs e);
}
