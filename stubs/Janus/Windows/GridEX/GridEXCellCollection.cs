// Stands in for Janus.Windows.GridEX.GridEXCellCollection (outside code that can't be had): the cells of
// a row, by position, column key or column.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXCellCollection : List<GridEXCell>
    {
        /// <summary>The cell of the column with that key (any case), or null.</summary>
        public GridEXCell this[string columnKey]
        {
            get { return Find(c => c.Column != null && string.Equals(c.Column.Key, columnKey, System.StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>The cell of that column (or of the column with its key), or null.</summary>
        public GridEXCell this[GridEXColumn column]
        {
            get { return column == null ? null : Find(c => c.Column == column) ?? this[column.Key]; }
        }
    }
}
