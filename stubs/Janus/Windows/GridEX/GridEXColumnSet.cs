// Stands in for Janus.Windows.GridEX.GridEXColumnSet: a column set of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXColumnSet
    {
        public GridEXTable Table { get; set; }

        private readonly System.Collections.Generic.Dictionary<long, GridEXColumn> cells = new System.Collections.Generic.Dictionary<long, GridEXColumn>();

        /// <summary>The column in a cell of the set (a column spanning cells is in each), or null.</summary>
        public GridEXColumn this[int row, int column]
        {
            get { GridEXColumn c; return cells.TryGetValue(((long)row << 32) | (uint)column, out c) ? c : null; }
        }

        /// <summary>Places a column in the set at a row and column, spanning its RowSpan and ColSpan cells.</summary>
        public void Add(GridEXColumn column, int row, int col)
        {
            column.ColumnSetRow = row;
            for (int r = 0; r < System.Math.Max(1, column.RowSpan); r++)
                for (int c = 0; c < System.Math.Max(1, column.ColSpan); c++)
                    cells[((long)(row + r) << 32) | (uint)(col + c)] = column;
            if (col + System.Math.Max(1, column.ColSpan) > ColumnCount) ColumnCount = col + System.Math.Max(1, column.ColSpan);
        }

        public int ColumnCount { get; set; }
        public bool Visible { get; set; } = true;
        public int Position { get; set; }
        public string Caption { get; set; }
        public string Key { get; set; }
        public GridEXFormatStyle HeaderStyle { get; } = new GridEXFormatStyle();
        public TextAlignment HeaderAlignment { get; set; } = TextAlignment.Near;
    }
}
