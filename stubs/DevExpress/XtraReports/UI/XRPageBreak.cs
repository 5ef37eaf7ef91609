// Stands in for DevExpress.XtraReports.UI.XRPageBreak (outside code that can't be had): a page break in a report.
namespace DevExpress.XtraReports.UI
{
    public class XRPageBreak : XRControl
    {
    }
}
