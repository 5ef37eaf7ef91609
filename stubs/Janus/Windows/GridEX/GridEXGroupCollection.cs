// Stands in for Janus.Windows.GridEX.GridEXGroupCollection: the groups of a GridEXTable, outermost first.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXGroupCollection : List<GridEXGroup>
    {
        /// <summary>Groups the table's rows by the column (ascending) as the innermost group.</summary>
        public GridEXGroup Add(GridEXColumn column)
        {
            GridEXGroup group = new GridEXGroup { Column = column, Table = column.Table, SortOrder = SortOrder.Ascending };
            Add(group);
            return group;
        }
    }
}
