// Stands in for Microsoft.Office.Interop.Excel.XlBordersIndex: Excel's border positions of a range. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlBordersIndex
    {
        xlDiagonalDown = 5,
        xlDiagonalUp = 6,
        xlEdgeLeft = 7,
        xlEdgeTop = 8,
        xlEdgeBottom = 9,
        xlEdgeRight = 10
    }
}
