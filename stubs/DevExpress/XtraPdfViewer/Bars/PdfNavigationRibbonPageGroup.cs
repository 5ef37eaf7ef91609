// Stands in for DevExpress.XtraPdfViewer.Bars.PdfNavigationRibbonPageGroup (outside code that can't be had): a group of the PDF viewer's ribbon page.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfNavigationRibbonPageGroup : DevExpress.XtraBars.Ribbon.RibbonPageGroup
    {
        public DevExpress.XtraBars.Ribbon.RibbonPageGroupItemsLayout ItemsLayout { get; set; }
    }
}
