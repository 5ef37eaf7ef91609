// Stands in for DevExpress.XtraReports.UI.XRTableCell (outside code that can't be had): a cell of a report
// table's row (a label).
namespace DevExpress.XtraReports.UI
{
    public class XRTableCell : XRLabel
    {
        /// <summary>The cell's share of its row's width, relative to the other cells' weights.</summary>
        public double Weight { get; set; } = 1;

        /// <summary>The field a click on the (header) cell sorts the target band by.</summary>
        public SortingOptions InteractiveSorting { get; } = new SortingOptions();
    }
}
