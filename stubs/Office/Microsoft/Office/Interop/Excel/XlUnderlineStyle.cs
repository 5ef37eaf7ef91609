// Stands in for Microsoft.Office.Interop.Excel.XlUnderlineStyle: Excel's underline styles of a font. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlUnderlineStyle
    {
        xlUnderlineStyleNone = -4142
    }
}
