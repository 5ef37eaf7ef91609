// Stands in for Microsoft.Office.Interop.Outlook.Application (Outlook's automation object): makes new items.
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Outlook
{
    [ProgId("Outlook.Application")]
    public class Application
    {
        public object CreateItem(OlItemType ItemType)
        {
            if (ItemType == OlItemType.olMailItem)
                return new MailItem();
            throw new System.NotSupportedException("Outlook stand-in: only mail items.");
        }
    }
}
