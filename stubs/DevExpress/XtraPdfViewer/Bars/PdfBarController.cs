// Stands in for DevExpress.XtraPdfViewer.Bars.PdfBarController (outside code that can't be had): joins the
// ribbon's PDF command items to the viewer they act on.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfBarController : System.ComponentModel.Component
    {
        public DevExpress.XtraPdfViewer.PdfViewer Control { get; set; }
    }
}
