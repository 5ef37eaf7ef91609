// Stands in for Microsoft.Office.Interop.Excel.Sheets: the sheets of a workbook, numbered from 1 (or by name).
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Excel
{
    public class Sheets : IEnumerable<Worksheet>
    {
        private readonly List<Worksheet> sheets;

        internal Sheets(List<Worksheet> sheets) { this.sheets = sheets; }

        public int Count { get { return sheets.Count; } }

        public Worksheet this[object index]
        {
            get
            {
                string name = index as string;
                if (name != null) return sheets.Find(s => string.Equals(s.Name, name, System.StringComparison.OrdinalIgnoreCase));
                return sheets[System.Convert.ToInt32(index) - 1];
            }
        }

        public IEnumerator<Worksheet> GetEnumerator() { return sheets.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return sheets.GetEnumerator(); }
    }
}
