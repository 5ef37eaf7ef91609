// Stands in for Janus.Windows.GridEX.GridEXSortKey: a sort key of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXSortKey
    {
        public GridEXTable Table { get; set; }
    }
}
