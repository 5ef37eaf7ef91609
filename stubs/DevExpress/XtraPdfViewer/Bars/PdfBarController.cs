// Stands in for DevExpress.XtraPdfViewer.Bars.PdfBarController (outside code that can't be had): joins the
// ribbon's PDF command items to the viewer they act on.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfBarController : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public PdfBarController() { }

        /// <summary>A controller the form's components container holds.</summary>
        public PdfBarController(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public DevExpress.XtraPdfViewer.PdfViewer Control { get; set; }

        /// <summary>The command items the controller joins to the viewer.</summary>
        public System.Collections.Generic.List<DevExpress.XtraBars.BarItem> BarItems { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.BarItem>();

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
