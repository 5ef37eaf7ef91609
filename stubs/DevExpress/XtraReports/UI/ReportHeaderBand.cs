// Stands in for DevExpress.XtraReports.UI.ReportHeaderBand (outside code that can't be had): the band printed once at the report's start.
namespace DevExpress.XtraReports.UI
{
    public class ReportHeaderBand : Band
    {

    }
}
