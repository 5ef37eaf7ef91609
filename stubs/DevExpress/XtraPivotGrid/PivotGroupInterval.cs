// Stands in for DevExpress.XtraPivotGrid.PivotGroupInterval (outside code that can't be had): how a pivot field groups
// its values (as they are, or dates by month).
namespace DevExpress.XtraPivotGrid
{
    public enum PivotGroupInterval { Default, DateMonth }
}
