// Stands in for Janus.Windows.GridEX.GridEXGroupHeaderTotal: a total in a group header of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXGroupHeaderTotal
    {
        public GridEXTable Table { get; set; }
    }
}
