// Stands in for DevExpress.XtraPdfViewer.PdfViewer (outside code that can't be had): a plain PDF viewer
// control that keeps the document it is given (its file name or stream); it draws no pages.
namespace DevExpress.XtraPdfViewer
{
    public class PdfViewer : System.Windows.Forms.Control
    {
        /// <summary>The file last loaded, or null.</summary>
        public string DocumentFilePath { get; private set; }

        public void LoadDocument(string path)
        {
            DocumentFilePath = path;
        }

        public void CloseDocument()
        {
            DocumentFilePath = null;
        }

        /// <summary>The viewer's colours; its back colour paints the control.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();

        /// <summary>The ribbon or bar manager whose menus the viewer uses, as set.</summary>
        public object MenuManager { get; set; }

        public bool DetachStreamAfterLoadComplete { get; set; }
        public PdfNavigationPanePage NavigationPaneInitialSelectedPage { get; set; }
        public PdfNavigationPaneVisibility NavigationPaneInitialVisibility { get; set; }
        public PdfNavigationPanePageVisibility NavigationPanePageVisibility { get; set; }
        public PdfZoomMode ZoomMode { get; set; }

        protected override void OnPaintBackground(System.Windows.Forms.PaintEventArgs e)
        {
            if (Appearance.Options.UseBackColor) e.Graphics.Clear(Appearance.BackColor);
            else base.OnPaintBackground(e);
        }
    }
}
