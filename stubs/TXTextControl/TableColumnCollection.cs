// Stands in for TXTextControl.TableColumnCollection (outside code that can't be had): the columns of a table.
namespace TXTextControl
{
    public class TableColumnCollection
    {
        private readonly Table table;

        internal TableColumnCollection(Table table) { this.table = table; }

        public int Count { get { return table.ColumnCount; } }
    }
}
