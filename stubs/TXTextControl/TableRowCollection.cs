// Stands in for TXTextControl.TableRowCollection (outside code that can't be had): the rows of a table.
namespace TXTextControl
{
    public class TableRowCollection
    {
        private readonly Table table;

        internal TableRowCollection(Table table) { this.table = table; }

        public int Count { get { return table.RowCount; } }

        public TableRow GetItem(int row) { return row < 1 || row > table.RowCount ? null : new TableRow(table, row); }
    }
}
