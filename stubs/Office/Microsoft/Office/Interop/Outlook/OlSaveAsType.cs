// Stands in for Microsoft.Office.Interop.Outlook.OlSaveAsType (outside code that can't be had): the file format
// an item is saved as (MailItem.SaveAs).
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlSaveAsType
    {
        /// <summary>An Outlook message file (.msg).</summary>
        olMSG = 3
    }
}
