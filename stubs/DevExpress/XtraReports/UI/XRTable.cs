// Stands in for DevExpress.XtraReports.UI.XRTable (outside code that can't be had): a table of a report, its rows
// of cells.
namespace DevExpress.XtraReports.UI
{
    public class XRTable : XRControl, System.Collections.IEnumerable
    {
        public XRTable() { Rows = new XRTableRowCollection(this); }

        public XRTableRowCollection Rows { get; private set; }

        /// <summary>The table's rows, in order.</summary>
        public System.Collections.IEnumerator GetEnumerator() { return Rows.GetEnumerator(); }
    }
}
