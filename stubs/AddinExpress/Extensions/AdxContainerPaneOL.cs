// Stands in for Add-in Express's AdxContainerPaneOL (outside code that can't be had): the container pane kind for Outlook before 2013.
namespace AddinExpress.Extensions
{
    public class AdxContainerPaneOL : AdxContainerPane
    {
        public AdxContainerPaneOL(AdxContainer container) : base(container)
        {
        }
    }
}
