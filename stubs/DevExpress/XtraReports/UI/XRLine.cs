// Stands in for DevExpress.XtraReports.UI.XRLine (outside code that can't be had): a line drawn on a report.
namespace DevExpress.XtraReports.UI
{
    public class XRLine : XRControl
    {
    }
}
