// Stands in for Janus.Windows.GridEX.GridEXSortKeyCollection: the sort keys of a table, in order.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXSortKeyCollection : List<GridEXSortKey>
    {
    }
}
