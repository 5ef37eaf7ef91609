// Stands in for Janus.Windows.UI.Dock.UIPanel: a docking panel whose controls go in its InnerContainer.
namespace Janus.Windows.UI.Dock
{

    public class UIPanel : UIPanelBase
    {
        private UIPanelInnerContainer innerContainer = new UIPanelInnerContainer();

        public UIPanel()
        {
            innerContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            Controls.Add(innerContainer);
        }

        /// <summary>The client panel; the designer may give one of its own, which takes the old one's place.</summary>
        public UIPanelInnerContainer InnerContainer
        {
            get { return innerContainer; }
            set
            {
                if (value == null || value == innerContainer)
                    return;
                Controls.Remove(innerContainer);
                innerContainer = value;
                innerContainer.Dock = System.Windows.Forms.DockStyle.Fill;
                Controls.Add(innerContainer);
            }
        }

        // Settings kept as set.
        public Janus.Windows.UI.InheritableBoolean AllowPanelDrag { get; set; }
        public Janus.Windows.UI.InheritableBoolean AllowPanelDrop { get; set; }
        public Janus.Windows.UI.InheritableBoolean AllowResize { get; set; }
        public Janus.Windows.UI.InheritableBoolean AutoHideButtonVisible { get; set; }
        public Janus.Windows.UI.InheritableBoolean BorderCaption { get; set; }
        public Janus.Windows.UI.InheritableBoolean BorderPanel { get; set; }
        public System.Drawing.Color BorderPanelColor { get; set; }
        public PanelCaptionStyle CaptionStyle { get; set; }
        public Janus.Windows.UI.InheritableBoolean CloseButtonVisible { get; set; }
        public System.Drawing.Point FloatingLocation { get; set; }
        public System.Drawing.Size FloatingSize { get; set; }
        public string LargeImageKey { get; set; }
        public PanelCaptionDisplayMode CaptionDisplayMode { get; set; }
        public PanelTextAlignment TextAlignment { get; set; }

        private readonly Janus.Windows.UI.FormatStyle captionFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle CaptionFormatStyle { get { return captionFormatStyle; } }

        private readonly Janus.Windows.UI.FormatStyle innerContainerFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle InnerContainerFormatStyle { get { return innerContainerFormatStyle; } }

        private readonly PanelTabStateStyles tabStateStyles = new PanelTabStateStyles();
        public PanelTabStateStyles TabStateStyles { get { return tabStateStyles; } }

        private readonly Janus.Windows.UI.FormatStyle activeCaptionFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle ActiveCaptionFormatStyle { get { return activeCaptionFormatStyle; } }

        private readonly Janus.Windows.UI.FormatStyle infoTextFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle InfoTextFormatStyle { get { return infoTextFormatStyle; } }

        public int CaptionHeight { get; set; }
        public int ImageIndex { get; set; } = -1;
    }
}
