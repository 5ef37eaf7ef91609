// Stands in for Janus.Windows.GridEX.GridEXGroup: a group of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXGroup
    {
        public GridEXTable Table { get; set; }

        public GridEXColumn Column { get; set; }

        public SortOrder SortOrder { get; set; }
    }
}
