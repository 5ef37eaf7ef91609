// Stands in for DevExpress.XtraReports.UI.XRSubreport (outside code that can't be had): a report shown inside another.
namespace DevExpress.XtraReports.UI
{
    public class XRSubreport : XRControl
    {
        public string ReportSourceUrl { get; set; }
    }
}
