// Stands in for Janus.Windows.GridEX.GridEXGroupCollection: the groups of a GridEXTable, outermost first.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXGroupCollection : List<GridEXGroup>
    {
    }
}
