// Stands in for DevExpress.XtraReports.UI.Band (outside code that can't be had): a band (a horizontal part) of a report.
namespace DevExpress.XtraReports.UI
{
    public class Band : XRControl
    {
    }
}
