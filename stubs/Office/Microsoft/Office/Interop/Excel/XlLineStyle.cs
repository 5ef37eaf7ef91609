// Stands in for Microsoft.Office.Interop.Excel.XlLineStyle: Excel's line styles of a border. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlLineStyle
    {
        xlContinuous = 1,
        xlLineStyleNone = -4142
    }
}
