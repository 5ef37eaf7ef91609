// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup (outside code that can't be had): a group of the print preview's ribbon page.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintPreviewRibbonPageGroup : DevExpress.XtraBars.Ribbon.RibbonPageGroup
    {
    }
}
