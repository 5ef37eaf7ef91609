// Stands in for Microsoft.Office.Interop.Outlook.Inspector (Outlook's automation object): a window that shows one item.
namespace Microsoft.Office.Interop.Outlook
{
    public class Inspector
    {
        public Inspector(object item) { CurrentItem = item; }

        public object CurrentItem { get; }
    }
}
