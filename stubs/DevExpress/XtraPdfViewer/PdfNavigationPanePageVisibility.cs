// Stands in for DevExpress.XtraPdfViewer.PdfNavigationPanePageVisibility (outside code that can't be had):
// which pages the viewer's navigation pane offers.
namespace DevExpress.XtraPdfViewer
{
    public enum PdfNavigationPanePageVisibility
    {
        Default,
        None
    }
}
