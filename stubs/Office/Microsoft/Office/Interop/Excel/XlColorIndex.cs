// Stands in for Microsoft.Office.Interop.Excel.XlColorIndex: Excel's special colour indexes. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlColorIndex
    {
        xlColorIndexAutomatic = -4105,
        xlColorIndexNone = -4142
    }
}
