// Stands in for DevExpress.XtraPdfViewer.PdfNavigationPaneVisibility (outside code that can't be had): how the
// viewer's navigation pane shows at first.
namespace DevExpress.XtraPdfViewer
{
    public enum PdfNavigationPaneVisibility
    {
        Default,
        Hidden
    }
}
