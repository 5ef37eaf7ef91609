// Stands in for Janus.Windows.GridEX.GridEXFormatCondition: a format condition of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXFormatCondition
    {
        public GridEXTable Table { get; set; }
    }
}
