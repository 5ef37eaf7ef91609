// Stands in for DevExpress.XtraPdfViewer.Bars.PdfZoom500CheckItem (outside code that can't be had): a command item of the PDF viewer's ribbon, a bar item.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfZoom500CheckItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
