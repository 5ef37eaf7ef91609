// Stands in for Microsoft.Office.Interop.Excel.Constants: Excel's shared constant values.
namespace Microsoft.Office.Interop.Excel
{
    public enum Constants { xlAutomatic = -4105 }
}
