// Stands in for Microsoft.Office.Interop.Outlook.OlImportance (outside code that can't be had): an item's importance.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlImportance
    {
        olImportanceLow = 0,
        olImportanceNormal = 1,
        olImportanceHigh = 2
    }
}
