// Stands in for DevExpress.XtraGrid.Views.Grid.GridOptionsBehavior (outside code that can't be had).
namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsBehavior
    {
        /// <summary>Whether the view's cells can be edited.</summary>
        public bool Editable { get; set; } = true;
    }
}
