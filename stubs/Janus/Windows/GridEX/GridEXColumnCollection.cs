// Stands in for Janus.Windows.GridEX.GridEXColumnCollection: the columns of a GridEXTable, in the
// order they were added (Index); GetColumnInPosition finds one by its display position.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXColumnCollection : List<GridEXColumn>
    {
        /// <summary>The table whose columns these are (null for a collection of no table).</summary>
        internal GridEXTable Owner;

        /// <summary>The column shown at the given display position (GridEXColumn.Position), or null.</summary>
        public GridEXColumn GetColumnInPosition(int position)
        {
            foreach (GridEXColumn column in this)
                if (column.Position == position)
                    return column;
            return null;
        }

        /// <summary>The column at that index (declared here beside the key indexer, so that Visual Basic's
        /// Columns(x) chooses between the two by the argument).</summary>
        public new GridEXColumn this[int index]
        {
            get { return base[index]; }
            set { base[index] = value; }
        }

        /// <summary>Whether a column has that key.</summary>
        public bool Contains(string key) { return this[key] != null; }

        /// <summary>The column with that key, or null.</summary>
        public GridEXColumn this[string key]
        {
            get { return Find(c => string.Equals(c.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>Removes the column with that key; false if there is none.</summary>
        public bool Remove(string key)
        {
            GridEXColumn column = this[key];
            return column != null && Remove(column);
        }

        // Adding, inserting and removing keep each column's Index its place in the collection and its Table the owner, and
        // tell the grid showing the table.
        public new void Add(GridEXColumn column) { base.Add(column); Renumber(); }
        public new void Insert(int index, GridEXColumn column) { base.Insert(index, column); Renumber(); }
        public new bool Remove(GridEXColumn column) { bool done = base.Remove(column); Renumber(); return done; }
        public new void RemoveAt(int index) { base.RemoveAt(index); Renumber(); }

        private void Renumber()
        {
            for (int i = 0; i < Count; i++)
            {
                base[i].Index = i;
                if (Owner != null) base[i].Table = Owner;
            }
            if (Owner != null && Owner.GridEX != null) Owner.GridEX.ColumnsChanged(Owner);
        }
    }
}
