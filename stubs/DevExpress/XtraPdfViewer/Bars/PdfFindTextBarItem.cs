// Stands in for DevExpress.XtraPdfViewer.Bars.PdfFindTextBarItem (outside code that can't be had): a command item of the PDF viewer's ribbon, a bar item.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfFindTextBarItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
