// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewBarItem (outside code that can't be had): a command item of the print preview.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintPreviewBarItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
