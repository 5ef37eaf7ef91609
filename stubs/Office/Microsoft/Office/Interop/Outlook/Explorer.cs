// Stands in for Microsoft.Office.Interop.Outlook.Explorer (Outlook's automation object): a window that shows a folder's items.
namespace Microsoft.Office.Interop.Outlook
{
    public class Explorer
    {
        public Selection Selection { get; } = new Selection();
    }
}
