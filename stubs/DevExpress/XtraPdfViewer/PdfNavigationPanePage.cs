// Stands in for DevExpress.XtraPdfViewer.PdfNavigationPanePage (outside code that can't be had): the page of
// the viewer's navigation pane.
namespace DevExpress.XtraPdfViewer
{
    public enum PdfNavigationPanePage
    {
        Default,
        Thumbnails
    }
}
