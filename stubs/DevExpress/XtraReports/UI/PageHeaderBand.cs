// Stands in for DevExpress.XtraReports.UI.PageHeaderBand (outside code that can't be had): the band printed at the top of each page.
namespace DevExpress.XtraReports.UI
{
    public class PageHeaderBand : Band
    {
    }
}
