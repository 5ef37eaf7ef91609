// Stands in for DevExpress.XtraReports.UI.XRTableRow (outside code that can't be had): a row of a report table,
// its cells.
namespace DevExpress.XtraReports.UI
{
    public class XRTableRow : XRControl, System.Collections.IEnumerable
    {
        public XRTableRow() { Cells = new XRTableCellCollection(this); }

        public XRTableCellCollection Cells { get; private set; }

        /// <summary>The row's cells, in order.</summary>
        public System.Collections.IEnumerator GetEnumerator() { return Cells.GetEnumerator(); }
    }
}
