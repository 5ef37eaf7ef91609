// Stands in for TXTextControl.Table (outside code that can't be had): a table in the text. Its text is its rows, one
// a line, the cells of a row parted by tabs; it starts at Start (characters from the start of the text), which
// follows the edits before it. Cells are found by reading that text.
namespace TXTextControl
{
    public class Table
    {
        internal readonly TextControl Owner;
        internal int Start;
        internal readonly int RowCount, ColumnCount;
        internal readonly System.Collections.Generic.Dictionary<long, TableCellFormat> Formats = new System.Collections.Generic.Dictionary<long, TableCellFormat>();
        internal readonly System.Collections.Generic.Dictionary<long, int> Widths = new System.Collections.Generic.Dictionary<long, int>();
        internal readonly System.Collections.Generic.Dictionary<int, int> Heights = new System.Collections.Generic.Dictionary<int, int>();

        internal Table(TextControl owner, int id, int start, int rows, int columns)
        {
            Owner = owner;
            ID = id;
            Start = start;
            RowCount = rows;
            ColumnCount = columns;
            Cells = new TableCellCollection(this);
            Rows = new TableRowCollection(this);
            Columns = new TableColumnCollection(this);
        }

        public int ID { get; }
        public TableCellCollection Cells { get; }
        public TableRowCollection Rows { get; }
        public TableColumnCollection Columns { get; }

        /// <summary>Where the cell's text starts (0 is the start of the text) and its length: the text between the
        /// tabs and line ends that part the cells, read from Start.</summary>
        internal void Span(int row, int column, out int start, out int length)
        {
            string text = Owner.Text ?? "";
            int p = System.Math.Min(Start, text.Length);
            for (int r = 1; r <= RowCount; r++)
            {
                for (int c = 1; c <= ColumnCount; c++)
                {
                    int end = p;
                    while (end < text.Length && text[end] != '\n' && (c == ColumnCount || text[end] != '\t')) end++;
                    if (r == row && c == column) { start = p; length = end - p; return; }
                    p = System.Math.Min(end + 1, text.Length);
                }
            }
            start = p; length = 0;
        }

        /// <summary>The position just past the table's last cell.</summary>
        internal int End
        {
            get { int s, l; Span(RowCount, ColumnCount, out s, out l); return s + l; }
        }

        internal static long Key(int row, int column) { return ((long)row << 32) | (uint)column; }
    }
}
