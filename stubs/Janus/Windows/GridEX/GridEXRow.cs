// Stands in for Janus.Windows.GridEX.GridEXRow (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class GridEXRow
    {
        /// <summary>The item of the data source the row shows (a DataRowView for a bound table); null for no row.</summary>
        public object DataRow { get; internal set; }

        public RowType RowType { get; internal set; }


        /// <summary>The row's index in the grid (its Position), -1 for none.</summary>
        public int RowIndex { get; internal set; } = -1;

        public int Position { get { return RowIndex; } }

        /// <summary>Whether the row's selector check box is ticked.</summary>
        private bool isChecked;

        public bool IsChecked
        {
            get { return Grid != null && RowIndex >= 0 ? Grid.IsRowChecked(RowIndex) : isChecked; }
            set { isChecked = value; if (Grid != null && RowIndex >= 0) Grid.CheckRow(RowIndex, value); }
        }

        /// <summary>The row's selector check box as a state (IsChecked).</summary>
        public RowCheckState CheckState
        {
            get { return IsChecked ? RowCheckState.Checked : RowCheckState.Unchecked; }
            set { IsChecked = value == RowCheckState.Checked; }
        }

        private GridEXFormatStyle rowStyle;

        /// <summary>The row's own colours and font; null until a handler gives one.</summary>
        public GridEXFormatStyle RowStyle
        {
            get { return rowStyle; }
            set { rowStyle = value; }
        }


        internal GridEX Grid { get; set; }

        /// <summary>The grid and table the row belongs to (the stand-in's rows are those of the root table).</summary>
        public GridEX GridEX { get { return Grid; } }
        public GridEXTable Table { get { return Grid == null ? null : Grid.RootTable; } }

        /// <summary>The group of a group row; null for a record (the stand-in shows records only).</summary>
        public GridEXGroup Group { get; internal set; }

        /// <summary>Whether the row is among the grid's selected rows.</summary>
        public bool Selected
        {
            get { return Grid != null && RowIndex >= 0 && RowIndex < Grid.Rows.Count && Grid.Rows[RowIndex].Selected; }
        }

        /// <summary>The row's preview text and whether it shows.</summary>
        public bool PreviewRowVisible { get; set; }
        public string PreviewRowText { get; set; }

        /// <summary>The row's cells, one per column of the grid's root table, with the values of its data item.</summary>
        public GridEXCellCollection Cells
        {
            get
            {
                GridEXCellCollection cells = new GridEXCellCollection();
                if (Grid == null || Grid.RootTable == null || DataRow == null)
                    return cells;
                System.ComponentModel.PropertyDescriptorCollection props = System.ComponentModel.TypeDescriptor.GetProperties(DataRow);
                foreach (GridEXColumn column in Grid.RootTable.Columns)
                {
                    GridEXCell cell = new GridEXCell();
                    cell.Column = column;
                    cell.Row = this;
                    System.ComponentModel.PropertyDescriptor prop = props[column.DataMember ?? column.Key];
                    cell.Value = column.ActAsSelector ? IsChecked : prop == null ? null : prop.GetValue(DataRow);
                    cell.Property = column.ActAsSelector ? null : prop;
                    cell.Component = DataRow;
                    cells.Add(cell);
                }
                return cells;
            }
        }

        /// <summary>The row's position among all rows of the grid.</summary>
        public int AbsolutePosition { get { return RowIndex; } }

        // Group rows (the stand-in shows records only, so a record row has none of these).
        public int Children { get { return 0; } }
        public bool Expanded { get; set; }

        /// <summary>Whether the grid shows the row (its grid row, where it has one, is visible).</summary>
        public bool IsVisible { get { return Grid == null || RowIndex < 0 || RowIndex >= Grid.Rows.Count || Grid.Rows[RowIndex].Visible; } }
        public string GroupCaption { get; set; }
        public object GroupValue { get; set; }
        public GridEXRow[] GetChildRows() { return new GridEXRow[0]; }
        /// <summary>The row this row hangs under (a group row's outer group row); null for a top-level row.</summary>
        public GridEXRow Parent { get; internal set; }

        /// <summary>Starts an edit of the row's data item.</summary>
        public void BeginEdit()
        {
            System.ComponentModel.IEditableObject item = DataRow as System.ComponentModel.IEditableObject;
            if (item != null) item.BeginEdit();
        }

        /// <summary>Writes the edit of the row's data item.</summary>
        public void EndEdit()
        {
            System.ComponentModel.IEditableObject item = DataRow as System.ComponentModel.IEditableObject;
            if (item != null) item.EndEdit();
        }
    }
}
