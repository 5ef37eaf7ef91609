// Stands in for DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle (outside code that can't be had).
namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle
    {
        None,
        CellFocus,
        RowFocus,
        RowFullFocus
    }
}
