// Stands in for Microsoft.Office.Interop.Excel.XlHAlign: Excel's horizontal alignments of a cell. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlHAlign
    {
        xlHAlignGeneral = 1,
        xlHAlignCenter = -4108,
        xlHAlignLeft = -4131,
        xlHAlignRight = -4152
    }
}
