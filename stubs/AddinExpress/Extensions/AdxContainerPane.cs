// Stands in for Add-in Express's container pane base (outside code that can't be had): the pane of a container.
namespace AddinExpress.Extensions
{
    public class AdxContainerPane
    {
        public AdxContainerPane(AdxContainer container)
        {
            Container = container;
        }

        public AdxContainer Container { get; private set; }
    }
}
