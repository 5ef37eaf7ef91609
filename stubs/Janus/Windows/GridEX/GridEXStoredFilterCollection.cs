// Stands in for Janus.Windows.GridEX.GridEXStoredFilterCollection: the stored filters of a GridEXTable.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXStoredFilterCollection : List<GridEXStoredFilter>
    {
    }
}
