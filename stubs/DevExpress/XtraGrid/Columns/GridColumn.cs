// Stands in for DevExpress.XtraGrid.Columns.GridColumn (outside code that can't be had): a column of a grid view;
// a change of its VisibleIndex rebuilds the grid's columns.
namespace DevExpress.XtraGrid.Columns
{
    public class GridColumn : System.ComponentModel.Component
    {
        public string Name { get; set; }
        public string FieldName { get; set; }
        public string Caption { get; set; }
        public bool Visible { get; set; } = true;
        private int visibleIndex = -1;

        /// <summary>The column's place among the shown ones (-1: hidden); set after the column is added, the grid
        /// shows it there.</summary>
        public int VisibleIndex
        {
            get { return visibleIndex; }
            set
            {
                visibleIndex = value;
                if (View != null && View.GridControl != null && View.GridControl.MainView == View) View.GridControl.ApplyViewColumns();
            }
        }

        /// <summary>The view the column was added to.</summary>
        internal DevExpress.XtraGrid.Views.Grid.GridView View { get; set; }
        public int Width { get; set; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
    }
}
