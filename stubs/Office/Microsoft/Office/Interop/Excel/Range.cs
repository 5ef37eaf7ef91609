// Stands in for Microsoft.Office.Interop.Excel.Range (outside code that can't be had): a block of
// cells of a worksheet, the type that the project's declarations name.
namespace Microsoft.Office.Interop.Excel
{
    public class Range
    {
        // The sheet and the cells (rows and columns from 1) the range covers; none for a range made alone.
        private readonly Worksheet sheet;
        private readonly int row1, column1, row2, column2;

        public Range() { }

        internal Range(Worksheet sheet, int row1, int column1, int row2, int column2)
        {
            this.sheet = sheet; this.row1 = row1; this.column1 = column1; this.row2 = row2; this.column2 = column2;
        }

        private object value;

        /// <summary>The value of the range's first cell; setting it sets every cell of the range.</summary>
        public object Value
        {
            get
            {
                if (sheet == null) return value;
                object v;
                return sheet.Values.TryGetValue(Worksheet.Key(row1, column1), out v) ? v : null;
            }
            set
            {
                this.value = value;
                if (sheet == null) return;
                if ((long)(row2 - row1 + 1) * (column2 - column1 + 1) > 1000000) throw new System.ArgumentException("Excel stand-in: too many cells to set at once.");
                for (int r = row1; r <= row2; r++)
                    for (int c = column1; c <= column2; c++)
                        if (value == null) sheet.Values.Remove(Worksheet.Key(r, c)); else sheet.Values[Worksheet.Key(r, c)] = value;
            }
        }

        /// <summary>The cell at a row and column counted within the range (from 1); as Cells(row, column) = value sets it.</summary>
        public object this[object RowIndex, object ColumnIndex]
        {
            get
            {
                int r = row1 + System.Convert.ToInt32(RowIndex) - 1, c = column1 + System.Convert.ToInt32(ColumnIndex) - 1;
                return new Range(sheet, r, c, r, c);
            }
            set
            {
                int r = row1 + System.Convert.ToInt32(RowIndex) - 1, c = column1 + System.Convert.ToInt32(ColumnIndex) - 1;
                Range target = new Range(sheet, r, c, r, c);
                Range other = value as Range;
                target.Value = other != null ? other.Value : value;
            }
        }

        /// <summary>The row and column (from 1) of an A1-style address such as "B3" or "$B$3".</summary>
        internal static void Parse(string address, out int row, out int column)
        {
            address = (address ?? "").Replace("$", "").Trim().ToUpperInvariant();
            int i = 0;
            column = 0;
            while (i < address.Length && char.IsLetter(address[i])) { column = column * 26 + (address[i] - 'A' + 1); i++; }
            if (column == 0 || !int.TryParse(address.Substring(i), out row) || row < 1)
                throw new System.ArgumentException("Excel stand-in: not a cell address: " + address);
        }

        // What the code sets on the cells' look, kept.
        public object HorizontalAlignment { get; set; }
        public object VerticalAlignment { get; set; }
        public object WrapText { get; set; }
        public object RowHeight { get; set; }
        public object ColumnWidth { get; set; }
        public bool MergeCells { get; private set; }

        /// <summary>Makes the range one cell (the first cell keeps its value).</summary>
        public void Merge(object Across = null) { MergeCells = true; }

        /// <summary>Makes this range the application's selection.</summary>
        public object Select() { if (sheet != null && sheet.Application != null) sheet.Application.Selection = this; return true; }

        /// <summary>Fits the columns' widths to their values (the stand-in keeps no widths).</summary>
        public object AutoFit() { return true; }

        private Interior interior;
        private Font font;
        private Borders borders;

        /// <summary>The cells' fill.</summary>
        public Interior Interior { get { return interior ?? (interior = new Interior()); } }

        /// <summary>The cells' font.</summary>
        public Font Font { get { return font ?? (font = new Font()); } }

        /// <summary>The cells' edge lines.</summary>
        public Borders Borders { get { return borders ?? (borders = new Borders()); } }
    }
}
