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

        private readonly Janus.Windows.UI.FormatStyle captionFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle CaptionFormatStyle { get { return captionFormatStyle; } }

        private UIPanelBase selectedPanel;

        /// <summary>The panel of the group shown (its first when none was chosen).</summary>
        public UIPanelBase SelectedPanel
        {
            get { return selectedPanel ?? (panels.Count > 0 ? panels[0] : null); }
            set { selectedPanel = value; }
        }
    }
}
