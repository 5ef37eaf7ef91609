// Stands in for DevExpress.XtraReports.UI.ReportFooterBand (outside code that can't be had): the band printed once after the report's records.
namespace DevExpress.XtraReports.UI
{
    public class ReportFooterBand : Band
    {
    }
}
