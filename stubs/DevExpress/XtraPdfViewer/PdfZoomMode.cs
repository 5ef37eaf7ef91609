// Stands in for DevExpress.XtraPdfViewer.PdfZoomMode (outside code that can't be had): how the viewer sizes a
// page.
namespace DevExpress.XtraPdfViewer
{
    public enum PdfZoomMode
    {
        Custom,
        PageLevel
    }
}
