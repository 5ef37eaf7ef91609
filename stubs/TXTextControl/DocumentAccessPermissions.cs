// Stands in for TXTextControl.DocumentAccessPermissions (outside code that can't be had): what a saved document allows.
namespace TXTextControl
{
    [System.Flags]
    public enum DocumentAccessPermissions
    {
        AllowNone = 0,
        AllowPrinting = 1,
        AllowContentAccessibility = 2,
        AllowExtractContents = 4,
        AllowGenerallyEditing = 8,
        AllowAll = 15
    }
}
