// Stands in for DevExpress.XtraReports.UI.XRTableCell (outside code that can't be had): a cell of a report
// table's row (a label).
namespace DevExpress.XtraReports.UI
{
    public class XRTableCell : XRLabel
    {
    }
}
