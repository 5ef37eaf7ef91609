// Stands in for DevExpress.XtraReports.UI.TopMarginBand (outside code that can't be had): the band in a page's top margin.
namespace DevExpress.XtraReports.UI
{
    public class TopMarginBand : Band
    {
    }
}
