// Stands in for Janus.Windows.UI.Dock.PanelTextAlignment: where a panel's caption text sits.
namespace Janus.Windows.UI.Dock
{
    public enum PanelTextAlignment { Default, Near, Center, Far }
}
