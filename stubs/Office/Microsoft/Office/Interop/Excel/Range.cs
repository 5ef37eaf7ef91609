// Stands in for Microsoft.Office.Interop.Excel.Range (outside code that can't be had): a block of
// cells of a worksheet, the type that the project's declarations name.
namespace Microsoft.Office.Interop.Excel
{
    public class Range
    {
        public object Value { get; set; }
    }
}
