// Stands in for Janus.Windows.GridEX.GridEXGroupHeaderTotalCollection (outside code that can't be had): the group
// header totals of a table, found by position or by key.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXGroupHeaderTotalCollection : List<GridEXGroupHeaderTotal>
    {
        /// <summary>The position of the total with that key, -1 where none has it.</summary>
        public int IndexOf(string key) { return FindIndex(t => string.Equals(t.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
    }
}
