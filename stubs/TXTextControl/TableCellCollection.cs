// Stands in for TXTextControl.TableCellCollection (outside code that can't be had): the cells of a table.
namespace TXTextControl
{
    public class TableCellCollection : System.Collections.Generic.IEnumerable<TableCell>
    {
        private readonly Table table;

        internal TableCellCollection(Table table) { this.table = table; }

        /// <summary>The cell of the caret, or Nothing where the caret is in none of the table's cells.</summary>
        public TableCell GetItem()
        {
            int caret = table.Owner.SelectionStart;
            for (int r = 1; r <= table.RowCount; r++)
                for (int c = 1; c <= table.ColumnCount; c++)
                {
                    int s, l;
                    table.Span(r, c, out s, out l);
                    if (caret >= s && caret <= s + l) return new TableCell(table, r, c);
                }
            return null;
        }

        public TableCell GetItem(int row, int column)
        {
            if (row < 1 || row > table.RowCount || column < 1 || column > table.ColumnCount) return null;
            return new TableCell(table, row, column);
        }

        public System.Collections.Generic.IEnumerator<TableCell> GetEnumerator()
        {
            for (int r = 1; r <= table.RowCount; r++)
                for (int c = 1; c <= table.ColumnCount; c++) yield return new TableCell(table, r, c);
        }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
