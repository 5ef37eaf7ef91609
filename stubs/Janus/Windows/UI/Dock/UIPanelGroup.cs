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

        // Settings kept as set.
        public Janus.Windows.UI.InheritableBoolean BorderPanel { get; set; }
        public PanelCaptionStyle CaptionStyle { get; set; }
        public System.Drawing.Point FloatingLocation { get; set; }
        public Janus.Windows.UI.InheritableBoolean AutoHideButtonVisible { get; set; }
        public Janus.Windows.UI.InheritableBoolean CloseButtonVisible { get; set; }
        public TabAlignment TabAlignment { get; set; }
        public bool ShowOutlookNavigatorConfigureMenu { get; set; } = true;
        public int SplitterSize { get; set; } = 4;
        public PanelTextAlignment TextAlignment { get; set; }

        public UIPanelCollection Panels
        {
            get { return panels; }
        }

        private readonly Janus.Windows.UI.FormatStyle captionFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle CaptionFormatStyle { get { return captionFormatStyle; } }

        private UIPanelBase selectedPanel;

        /// <summary>Raised when another panel of the group is chosen.</summary>
        public event PanelActionEventHandler SelectedPanelChanged;

        /// <summary>The panel of the group shown (its first when none was chosen); choosing another raises SelectedPanelChanged.</summary>
        public UIPanelBase SelectedPanel
        {
            get { return selectedPanel ?? (panels.Count > 0 ? panels[0] : null); }
            set
            {
                if (value == SelectedPanel) { selectedPanel = value; return; }
                selectedPanel = value;
                if (SelectedPanelChanged != null) SelectedPanelChanged(this, new PanelActionEventArgs(value));
            }
        }
    }
}
