// Stands in for DevExpress.XtraReports.UI.XRTableRow (outside code that can't be had): a row of a report table,
// its cells.
namespace DevExpress.XtraReports.UI
{
    public class XRTableRow : XRControl
    {
        public XRTableRow() { Cells = new XRTableCellCollection(this); }

        public XRTableCellCollection Cells { get; private set; }
    }
}
