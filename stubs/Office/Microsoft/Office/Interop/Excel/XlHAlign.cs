// Stands in for Microsoft.Office.Interop.Excel.XlHAlign: Excel's horizontal alignments of a cell. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlHAlign
    {
        xlHAlignGeneral = 1
    }
}
