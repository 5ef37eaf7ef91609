// Stands in for DevExpress.Data.PivotGrid.PivotSummaryType (outside code that can't be had): how a pivot data field
// summarises the values of its cell.
namespace DevExpress.Data.PivotGrid
{
    public enum PivotSummaryType { Sum, Count }
}
