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

        public void Quit() { Workbooks.Clear(); }
    }
}
