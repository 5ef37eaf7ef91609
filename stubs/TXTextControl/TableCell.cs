// Stands in for TXTextControl.TableCell (outside code that can't be had): a cell of a table, by row and column (from 1).
// Start is its first character's position counted from 1, as the text control counts; its text is read and
// written in the control's text.
namespace TXTextControl
{
    public class TableCell
    {
        private readonly Table table;

        internal TableCell(Table table, int row, int column) { this.table = table; Row = row; Column = column; }

        public int Row { get; }
        public int Column { get; }

        public int Start { get { int s, l; table.Span(Row, Column, out s, out l); return s + 1; } }
        public int Length { get { int s, l; table.Span(Row, Column, out s, out l); return l; } }

        public string Text
        {
            get { int s, l; table.Span(Row, Column, out s, out l); return (table.Owner.Text ?? "").Substring(s, l); }
            set
            {
                int s, l;
                table.Span(Row, Column, out s, out l);
                table.Owner.Select(s, l);
                table.Owner.SelectedText = (value ?? "").Replace("\t", " ").Replace("\n", " ");
            }
        }

        /// <summary>The cell's width in twips (a fresh cell shares the text width evenly: 9000 twips a row).</summary>
        public int Width
        {
            get { int w; return table.Widths.TryGetValue(Table.Key(Row, Column), out w) ? w : 9000 / table.ColumnCount; }
            set { table.Widths[Table.Key(Row, Column)] = value; }
        }

        public TableCellFormat CellFormat
        {
            get
            {
                TableCellFormat f;
                if (!table.Formats.TryGetValue(Table.Key(Row, Column), out f)) table.Formats[Table.Key(Row, Column)] = f = new TableCellFormat();
                return f;
            }
            set { table.Formats[Table.Key(Row, Column)] = value; }
        }
    }
}
