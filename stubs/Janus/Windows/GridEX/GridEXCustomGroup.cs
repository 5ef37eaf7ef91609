// Stands in for Janus.Windows.GridEX.GridEXCustomGroup: a custom group of a table, e.g. one made of several columns.

namespace Janus.Windows.GridEX
{
    public class GridEXCustomGroup
    {
        public GridEXTable Table { get; set; }

        public GridEXColumn[] CompositeColumns { get; set; }

        public CustomGroupType CustomGroupType { get; set; }
    }
}
