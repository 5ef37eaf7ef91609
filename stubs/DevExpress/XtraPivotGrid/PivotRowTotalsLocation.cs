// Stands in for DevExpress.XtraPivotGrid.PivotRowTotalsLocation (outside code that can't be had): where a pivot grid
// shows the totals of its rows.
namespace DevExpress.XtraPivotGrid
{
    public enum PivotRowTotalsLocation { Far, Near, Tree }
}
