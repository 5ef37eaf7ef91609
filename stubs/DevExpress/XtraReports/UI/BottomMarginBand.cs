// Stands in for DevExpress.XtraReports.UI.BottomMarginBand (outside code that can't be had): the band in a page's bottom margin.
namespace DevExpress.XtraReports.UI
{
    public class BottomMarginBand : Band
    {
    }
}
