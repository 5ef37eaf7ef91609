// Stands in for ObroVik.MSO.ADXOutlookAppEvents (Add-in Express for Office, outside code that can't be had): the Outlook application's events, for an add-in module.
namespace ObroVik.MSO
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
