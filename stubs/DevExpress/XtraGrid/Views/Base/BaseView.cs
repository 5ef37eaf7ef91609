// Stands in for DevExpress.XtraGrid.Views.Base.BaseView (outside code that can't be had): a view of a grid's data.
namespace DevExpress.XtraGrid.Views.Base
{
    public class BaseView : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }

        private DevExpress.XtraGrid.GridControl grid;

        public string Name { get; set; }

        /// <summary>The grid the view shows its data in.</summary>
        public DevExpress.XtraGrid.GridControl GridControl
        {
            get { return grid; }
            set
            {
                if (grid == value) return;
                if (grid != null) grid.CellDoubleClick -= Grid_CellDoubleClick;
                grid = value;
                if (grid != null) grid.CellDoubleClick += Grid_CellDoubleClick;
            }
        }

        /// <summary>Raised when a row of the grid is double-clicked.</summary>
        public event System.EventHandler DoubleClick;

        private void Grid_CellDoubleClick(object sender, System.Windows.Forms.DataGridViewCellEventArgs e)
        {
            if (e.RowIndex >= 0) DoubleClick?.Invoke(this, System.EventArgs.Empty);
        }
    }
}
