// Stands in for Janus.Windows.UI.Dock.PanelSettings: the settings a UIPanelManager gives its panels
// (DefaultPanelSettings); kept as set.
namespace Janus.Windows.UI.Dock
{
    public class PanelSettings
    {
        public CaptionDoubleClickAction CaptionDoubleClickAction { get; set; } = CaptionDoubleClickAction.Maximize;

        public bool CloseButtonVisible { get; set; } = true;

        public bool AutoHideButtonVisible { get; set; } = true;

        public TabDisplayMode AutoHideTabDisplay { get; set; } = TabDisplayMode.ImageAndText;

        public Janus.Windows.UI.InheritableBoolean BorderCaption { get; set; }
        public System.Drawing.Color BorderPanelColor { get; set; }

        public PanelCaptionStyle CaptionStyle { get; set; }
        public ActiveCaptionMode ActiveCaptionMode { get; set; }
        public PanelInnerAreaStyle InnerAreaStyle { get; set; }

        private readonly PanelTabStateStyles tabStateStyles = new PanelTabStateStyles();
        public PanelTabStateStyles TabStateStyles { get { return tabStateStyles; } }

        private readonly Janus.Windows.UI.FormatStyle darkCaptionFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle DarkCaptionFormatStyle { get { return darkCaptionFormatStyle; } }
    }
}
