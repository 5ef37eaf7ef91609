// Stands in for Janus.Windows.GridEX.GridEXColumnSet: a column set of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXColumnSet
    {
        public GridEXTable Table { get; set; }
    }
}
