// Stands in for Janus.Windows.GridEX.GridEXSelectedItem: one selected row of a grid.
namespace Janus.Windows.GridEX
{
    public class GridEXSelectedItem
    {
        private readonly GridEXRow row;

        internal GridEXSelectedItem(GridEXRow row)
        {
            this.row = row;
        }

        public RowType RowType
        {
            get { return row.RowType; }
        }

        public GridEXRow GetRow()
        {
            return row;
        }

        /// <summary>The index of the selected row in the grid.</summary>
        public int Position
        {
            get { return row.RowIndex; }
        }
    }
}
