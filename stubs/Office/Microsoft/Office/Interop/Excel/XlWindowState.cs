// Stands in for Microsoft.Office.Interop.Excel.XlWindowState: Excel's window states. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlWindowState
    {
        xlNormal = -4143
    }
}
