// Stands in for Janus.Windows.UI.Dock.PanelDragDropEventHandler.
namespace Janus.Windows.UI.Dock
{

    public delegate void PanelDragDropEventHandler(object sender, PanelDragDropEventArgs e);
}
