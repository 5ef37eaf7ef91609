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
    }
}
