// Stands in for Janus.Windows.UI.Dock.TabbedMdiSettings: how a panel manager's tabbed documents look, kept as set.
namespace Janus.Windows.UI.Dock
{
    public class TabbedMdiSettings
    {
        public System.Drawing.Color BorderColor { get; set; }
    }
}
