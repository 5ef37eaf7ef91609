// Stands in for DevExpress.XtraGrid.Views.Grid.GridOptionsSelection (outside code that can't be had).
namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsSelection
    {
        public bool EnableAppearanceFocusedCell { get; set; } = true;
    }
}
