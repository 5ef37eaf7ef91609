// Stands in for Janus.Windows.GridEX.GridEXColumnCollection: the columns of a GridEXTable, in the
// order they were added (Index); GetColumnInPosition finds one by its display position.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXColumnCollection : List<GridEXColumn>
    {
        /// <summary>The column shown at the given display position (GridEXColumn.Position), or null.</summary>
        public GridEXColumn GetColumnInPosition(int position)
        {
            foreach (GridEXColumn column in this)
                if (column.Position == position)
                    return column;
            return null;
        }
    }
}
