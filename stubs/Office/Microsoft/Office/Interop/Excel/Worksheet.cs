// Stands in for Microsoft.Office.Interop.Excel.Worksheet (outside code that can't be had): one sheet
// of a workbook, the type that the project's declarations name.
namespace Microsoft.Office.Interop.Excel
{
    public class Worksheet
    {
        public string Name { get; set; }

        /// <summary>The application the sheet's workbook was made in (null for one opened alone).</summary>
        internal Application Application;

        /// <summary>The values of the cells set, by row and column (from 1).</summary>
        internal readonly System.Collections.Generic.SortedDictionary<long, object> Values = new System.Collections.Generic.SortedDictionary<long, object>();

        internal static long Key(int row, int column) { return ((long)row << 20) | (uint)column; }

        /// <summary>Every cell of the sheet; Cells(row, column) is one of them.</summary>
        public Range Cells { get { return new Range(this, 1, 1, 1048576, 16384); } }

        /// <summary>Every column of the sheet.</summary>
        public Range Columns { get { return Cells; } }

        /// <summary>The cells from one address (such as "A1") to another (the same where none is given).</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            int r1, c1, r2, c2;
            global::Microsoft.Office.Interop.Excel.Range.Parse(System.Convert.ToString(Cell1), out r1, out c1);
            if (Cell2 == null) { r2 = r1; c2 = c1; } else global::Microsoft.Office.Interop.Excel.Range.Parse(System.Convert.ToString(Cell2), out r2, out c2);
            return new Range(this, System.Math.Min(r1, r2), System.Math.Min(c1, c2), System.Math.Max(r1, r2), System.Math.Max(c1, c2));
        }

        /// <summary>The used cells as comma-separated text, every value quoted, one line per row.</summary>
        internal string ToText()
        {
            int rows = 0, columns = 0;
            foreach (long k in Values.Keys) { rows = System.Math.Max(rows, (int)(k >> 20)); columns = System.Math.Max(columns, (int)(k & 0xFFFFF)); }
            System.Text.StringBuilder text = new System.Text.StringBuilder();
            for (int r = 1; r <= rows; r++)
            {
                for (int c = 1; c <= columns; c++)
                {
                    object v;
                    Values.TryGetValue(Key(r, c), out v);
                    if (c > 1) text.Append(',');
                    text.Append('"').Append(System.Convert.ToString(v).Replace("\"", "\"\"")).Append('"');
                }
                text.Append("\r\n");
            }
            return text.ToString();
        }
    }
}
