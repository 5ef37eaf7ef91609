// Stands in for Janus.Windows.GridEX.GridEXSortKey: a sort key of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXSortKey
    {
        public GridEXSortKey()
        {
        }

        public GridEXSortKey(GridEXColumn column, SortOrder sortOrder)
        {
            Column = column;
            SortOrder = sortOrder;
        }

        public GridEXTable Table { get; set; }

        public GridEXColumn Column { get; set; }

        public SortOrder SortOrder { get; set; }

        /// <summary>The key's position among its table's sort keys (-1 when it is in none).</summary>
        public int Index { get { return Table == null || Table.SortKeys == null ? -1 : Table.SortKeys.IndexOf(this); } }
    }
}
