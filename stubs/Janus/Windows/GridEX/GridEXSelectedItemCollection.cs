// Stands in for Janus.Windows.GridEX.GridEXSelectedItemCollection (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class GridEXSelectedItemCollection : System.Collections.IEnumerable
    {
        private readonly System.Collections.Generic.List<GridEXSelectedItem> items = new System.Collections.Generic.List<GridEXSelectedItem>();

        public GridEXSelectedItemCollection()
        {
        }

        /// <summary>The grid's selected rows, or its current row when no whole row is selected.</summary>
        internal GridEXSelectedItemCollection(GridEX grid)
        {
            this.grid = grid;
            foreach (System.Windows.Forms.DataGridViewRow row in grid.SelectedRows)
                items.Insert(0, new GridEXSelectedItem(grid.RowOf(row)));
            if (items.Count == 0 && ((System.Windows.Forms.DataGridView)grid).CurrentRow != null)
                items.Add(new GridEXSelectedItem(grid.RowOf(((System.Windows.Forms.DataGridView)grid).CurrentRow)));
        }

        public int Count
        {
            get { return items.Count; }
        }

        public GridEXSelectedItem this[int index]
        {
            get { return items[index]; }
        }

        private readonly GridEX grid;

        public System.Collections.IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }

        /// <summary>Selects the grid's row at that position as well.</summary>
        public void Add(int position)
        {
            if (grid == null || position < 0 || position >= grid.Rows.Count)
                return;
            grid.Rows[position].Selected = true;
            items.Add(new GridEXSelectedItem(grid.RowOf(grid.Rows[position])));
        }

        /// <summary>Unselects every row of the grid.</summary>
        public void Clear()
        {
            if (grid != null)
                grid.ClearSelection();
            items.Clear();
        }
    }
}
