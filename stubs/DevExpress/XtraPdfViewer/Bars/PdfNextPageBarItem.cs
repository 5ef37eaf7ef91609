// Stands in for DevExpress.XtraPdfViewer.Bars.PdfNextPageBarItem (outside code that can't be had): a command item of the PDF viewer's ribbon, a bar item.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfNextPageBarItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
