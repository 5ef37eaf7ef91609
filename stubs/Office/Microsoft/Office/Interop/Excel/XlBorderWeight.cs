// Stands in for Microsoft.Office.Interop.Excel.XlBorderWeight: the weights of a border line. Members as Excel numbers them.
namespace Microsoft.Office.Interop.Excel
{
    public enum XlBorderWeight
    {
        xlHairline = 1,
        xlThin = 2,
        xlMedium = -4138,
        xlThick = 4
    }
}
