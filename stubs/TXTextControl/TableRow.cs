// Stands in for TXTextControl.TableRow (outside code that can't be had): a row of a table (from 1). Its cell format
// set is every cell's of the row.
namespace TXTextControl
{
    public class TableRow
    {
        private readonly Table table;

        internal TableRow(Table table, int row) { this.table = table; Row = row; }

        public int Row { get; }

        public TableCellFormat CellFormat
        {
            get { return table.Cells.GetItem(Row, 1).CellFormat; }
            set { for (int c = 1; c <= table.ColumnCount; c++) table.Cells.GetItem(Row, c).CellFormat = value; }
        }

        /// <summary>The row's least height, in twips.</summary>
        public int MinimumHeight
        {
            get { int h; return table.Heights.TryGetValue(Row, out h) ? h : 0; }
            set { table.Heights[Row] = value; }
        }
    }
}
