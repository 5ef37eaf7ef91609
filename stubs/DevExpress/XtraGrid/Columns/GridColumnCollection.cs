// Stands in for DevExpress.XtraGrid.Columns.GridColumnCollection (outside code that can't be had): the columns of
// a grid view; adding columns rebuilds the grid's.
namespace DevExpress.XtraGrid.Columns
{
    public class GridColumnCollection : System.Collections.Generic.List<GridColumn>
    {
        private readonly DevExpress.XtraGrid.Views.Grid.GridView view;

        internal GridColumnCollection(DevExpress.XtraGrid.Views.Grid.GridView view) { this.view = view; }

        public new void AddRange(System.Collections.Generic.IEnumerable<GridColumn> columns)
        {
            base.AddRange(columns);
            foreach (GridColumn c in this) c.View = view;
            if (view.GridControl != null && view.GridControl.MainView == view) view.GridControl.ApplyViewColumns();
        }
    }
}
