// Stands in for Microsoft.Office.Interop.Excel.Application (Excel's automation object, CreateObject("Excel.Application")):
// opens workbooks; Quit closes them.
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(); }

        public Workbooks Workbooks { get; private set; }

        public bool Visible { get; set; }
        public bool DisplayAlerts { get; set; } = true;

        /// <summary>The range last selected.</summary>
        public Range Selection { get; internal set; }

        private Worksheet ActiveSheet
        {
            get
            {
                if (Workbooks.Count == 0) throw new System.InvalidOperationException("Excel stand-in: no workbook is open.");
                Worksheet sheet = Workbooks[Workbooks.Count - 1].ActiveSheet;
                sheet.Application = this;
                return sheet;
            }
        }

        /// <summary>The cells of the active sheet (the first of the last workbook).</summary>
        public Range Cells { get { return ActiveSheet.Cells; } }

        public Range Range(object Cell1, object Cell2 = null) { return ActiveSheet.Range(Cell1, Cell2); }

        public void Quit() { Workbooks.Clear(); }
    }
}
