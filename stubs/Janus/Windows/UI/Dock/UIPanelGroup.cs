// Stands in for Janus.Windows.UI.Dock.UIPanelGroup: a panel holding other panels, shown as tabs or tiles.
namespace Janus.Windows.UI.Dock
{

    public class UIPanelGroup : UIPanelBase
    {
        private readonly UIPanelCollection panels;

        public UIPanelGroup()
        {
            panels = new UIPanelCollection(this, null);
        }

        public bool StaticGroup { get; set; }

        public PanelGroupStyle GroupStyle { get; set; }

        public UIPanelCollection Panels
        {
            get { return panels; }
        }
    }
}
