// Stands in for Janus.Windows.GridEX.GridEXSelfReferencingSettings: the self-referencing settings of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXSelfReferencingSettings
    {
        public GridEXTable Table { get; set; }
    }
}
