// Stands in for Microsoft.Office.Interop.Excel.XlVAlign: Excel's vertical alignments of a cell. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlVAlign
    {
        xlVAlignTop = -4160,
        xlVAlignCenter = -4108,
        xlVAlignBottom = -4107
    }
}
