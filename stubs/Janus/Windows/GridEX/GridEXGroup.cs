// Stands in for Janus.Windows.GridEX.GridEXGroup: a group of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXGroup
    {
        public GridEXGroup() { }

        /// <summary>A group by the column (ascending).</summary>
        public GridEXGroup(GridEXColumn column)
        {
            Column = column;
            Table = column.Table;
            SortOrder = SortOrder.Ascending;
        }

        public GridEXTable Table { get; set; }

        public GridEXColumn Column { get; set; }

        public SortOrder SortOrder { get; set; }

        /// <summary>The text before the group value in a group row (the column's caption where none is set).</summary>
        public string HeaderCaption
        {
            get { return headerCaption ?? (Column == null ? "" : Column.Caption); }
            set { headerCaption = value; }
        }
        private string headerCaption;

        /// <summary>The group's level among its table's groups (0 the outermost), -1 for none.</summary>
        public int Index { get { return Table == null ? -1 : Table.Groups.IndexOf(this); } }
    }
}
