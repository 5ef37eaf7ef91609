// Stands in for DevExpress.XtraPdfViewer.Bars.PdfFileRibbonPageGroup (outside code that can't be had): a group of the PDF viewer's ribbon page.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfFileRibbonPageGroup : DevExpress.XtraBars.Ribbon.RibbonPageGroup
    {
    }
}
