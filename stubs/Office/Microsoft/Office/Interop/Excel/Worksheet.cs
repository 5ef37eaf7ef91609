// Stands in for Microsoft.Office.Interop.Excel.Worksheet (outside code that can't be had): one sheet
// of a workbook, the type that the project's declarations name.
namespace Microsoft.Office.Interop.Excel
{
    public class Worksheet
    {
        public string Name { get; set; }
    }
}
