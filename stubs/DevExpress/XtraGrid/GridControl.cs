// Stands in for DevExpress.XtraGrid.GridControl (outside code that can't be had): a WinForms grid that shows
// the rows of its DataSource in the columns of its main view.
using System.Windows.Forms;

namespace DevExpress.XtraGrid
{
    public class GridControl : DataGridView
    {
        private DevExpress.XtraGrid.Views.Base.BaseView mainView;

        public GridControl()
        {
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            MultiSelect = false;
            RowHeadersVisible = false;
        }

        /// <summary>The views the grid owns.</summary>
        public DevExpress.XtraGrid.ViewRepositoryCollection ViewCollection { get; } = new DevExpress.XtraGrid.ViewRepositoryCollection();

        /// <summary>The view that shows the data: its columns become the grid's.</summary>
        public DevExpress.XtraGrid.Views.Base.BaseView MainView
        {
            get { return mainView; }
            set
            {
                mainView = value;
                if (value != null) value.GridControl = this;
                ApplyViewColumns();
            }
        }

        /// <summary>Builds the grid's columns from the main view's (all of the source's where the view has none).</summary>
        internal void ApplyViewColumns()
        {
            var view = mainView as DevExpress.XtraGrid.Views.Grid.GridView;
            if (view == null || view.Columns.Count == 0) { AutoGenerateColumns = true; return; }
            AutoGenerateColumns = false;
            Columns.Clear();
            var ordered = new System.Collections.Generic.List<DevExpress.XtraGrid.Columns.GridColumn>(view.Columns);
            ordered.Sort((a, b) => a.VisibleIndex.CompareTo(b.VisibleIndex));
            foreach (var c in ordered)
            {
                var column = new DataGridViewTextBoxColumn
                {
                    Name = c.Name,
                    DataPropertyName = c.FieldName,
                    HeaderText = c.Caption,
                    Visible = c.Visible && c.VisibleIndex >= 0,
                    Width = c.Width > 0 ? c.Width : 100,
                    ReadOnly = !view.OptionsBehavior.Editable || !c.OptionsColumn.AllowEdit
                };
                Columns.Add(column);
            }
        }
    }
}
