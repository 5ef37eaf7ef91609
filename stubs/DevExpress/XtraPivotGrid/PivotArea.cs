// Stands in for DevExpress.XtraPivotGrid.PivotArea (outside code that can't be had): the area of a pivot grid a field is in.
namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }
}
