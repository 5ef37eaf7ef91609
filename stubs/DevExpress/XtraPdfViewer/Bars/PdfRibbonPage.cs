// Stands in for DevExpress.XtraPdfViewer.Bars.PdfRibbonPage (outside code that can't be had): the PDF viewer's ribbon page.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfRibbonPage : DevExpress.XtraBars.Ribbon.RibbonPage
    {
    }
}
