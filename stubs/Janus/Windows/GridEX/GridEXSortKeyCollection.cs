// Stands in for Janus.Windows.GridEX.GridEXSortKeyCollection: the sort keys of a table, in order.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXSortKeyCollection : List<GridEXSortKey>
    {
        /// <summary>The table whose columns the keys name.</summary>
        internal GridEXTable Table { get; set; }

        /// <summary>Adds a key on a column of the table.</summary>
        public GridEXSortKey Add(GridEXColumn column, SortOrder sortOrder)
        {
            GridEXSortKey sortKey = new GridEXSortKey(column, sortOrder) { Table = Table };
            Add(sortKey);
            return sortKey;
        }

        /// <summary>Adds an ascending key on a column of the table.</summary>
        public GridEXSortKey Add(GridEXColumn column)
        {
            return Add(column, SortOrder.Ascending);
        }

        /// <summary>Adds a key on the table's column of that key.</summary>
        public GridEXSortKey Add(string columnKey, SortOrder sortOrder)
        {
            if (Table == null || Table.Columns[columnKey] == null)
                throw new System.ArgumentException("No column '" + columnKey + "' in the table.", "columnKey");
            return Add(Table.Columns[columnKey], sortOrder);
        }
    }
}
