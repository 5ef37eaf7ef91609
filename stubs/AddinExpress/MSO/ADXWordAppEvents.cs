// Stands in for AddinExpress.MSO.ADXWordAppEvents (Add-in Express for Office, outside code that can't be had): the Word application's events, for an add-in module.
namespace AddinExpress.MSO
{
    public class ADXWordAppEvents : System.ComponentModel.Component
    {
        public ADXWordAppEvents() { }

        public ADXWordAppEvents(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.

        public event ADXWordWindowActivate_EventHandler WindowActivate;

        /// <summary>Raises WindowActivate, as the host does when a document window becomes active.</summary>
        public void RaiseWindowActivate(object hostObj, object window)
        {
            WindowActivate?.Invoke(this, hostObj, window);
        }
    }
}
