// Stands in for AddinExpress.MSO.ADXOutlookAppEvents (Add-in Express for Office, outside code that can't be had): the Outlook application's events, for an add-in module.
namespace AddinExpress.MSO
{
    public class ADXOutlookAppEvents : System.ComponentModel.Component
    {
        public ADXOutlookAppEvents() { }

        public ADXOutlookAppEvents(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
    }
}
