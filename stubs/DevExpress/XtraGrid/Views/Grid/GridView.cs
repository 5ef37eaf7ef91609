// Stands in for DevExpress.XtraGrid.Views.Grid.GridView (outside code that can't be had): the grid's table view,
// its columns and options, and the focused row of its grid.
namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridView : DevExpress.XtraGrid.Views.Base.BaseView
    {
        public GridView()
        {
            Columns = new DevExpress.XtraGrid.Columns.GridColumnCollection(this);
        }

        public DevExpress.XtraGrid.Columns.GridColumnCollection Columns { get; }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public DrawFocusRectStyle FocusRectStyle { get; set; }

        /// <summary>The index of the grid's current row (-1 where none).</summary>
        public int FocusedRowHandle
        {
            get { return GridControl == null || GridControl.CurrentRow == null ? -1 : GridControl.CurrentRow.Index; }
        }

        /// <summary>The source item of the current row (a DataRowView for a table), or null.</summary>
        public object GetFocusedRow()
        {
            return GridControl == null || GridControl.CurrentRow == null ? null : GridControl.CurrentRow.DataBoundItem;
        }

        public void RefreshRow(int rowHandle)
        {
            if (GridControl != null && rowHandle >= 0 && rowHandle < GridControl.Rows.Count) GridControl.InvalidateRow(rowHandle);
        }

        /// <summary>Ends the edit of the current cell, keeping its value.</summary>
        public void CloseEditor()
        {
            if (GridControl != null && GridControl.IsCurrentCellInEditMode) GridControl.EndEdit();
        }

        /// <summary>Writes the current row's edits to its source.</summary>
        public void UpdateCurrentRow()
        {
            if (GridControl != null && GridControl.BindingContext != null && GridControl.DataSource != null)
                GridControl.BindingContext[GridControl.DataSource, GridControl.DataMember].EndCurrentEdit();
        }
    }
}
