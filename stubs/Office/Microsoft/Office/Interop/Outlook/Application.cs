// Stands in for Microsoft.Office.Interop.Outlook.Application (Outlook's automation object): makes new items.
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Outlook
{
    [ProgId("Outlook.Application")]
    public class Application
    {
        private readonly Explorer explorer = new Explorer();
        private Inspector inspector;

        /// <summary>The main window (its selection starts empty).</summary>
        public Explorer ActiveExplorer() { return explorer; }

        /// <summary>The item window open on top, or null when none is open.</summary>
        public Inspector ActiveInspector() { return inspector; }

        /// <summary>The active window: the open item window, else the main window.</summary>
        public object ActiveWindow() { return inspector != null ? (object)inspector : explorer; }

        /// <summary>Opens an item in its own window, which becomes the active one (null closes it).</summary>
        public void OpenInspector(object item) { inspector = item == null ? null : new Inspector(item); }

        public object CreateItem(OlItemType ItemType)
        {
            if (ItemType == OlItemType.olMailItem)
                return new MailItem();
            if (ItemType == OlItemType.olAppointmentItem)
                return new AppointmentItem();
            throw new System.NotSupportedException("Outlook stand-in: only mail and appointment items.");
        }
    }
}
