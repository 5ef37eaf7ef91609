// Stands in for DevExpress.XtraPdfViewer.Bars.PdfSetPageNumberBarItem (outside code that can't be had): a command item of the PDF viewer's ribbon, a bar edit item
// (its editor and value, as set).
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfSetPageNumberBarItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
