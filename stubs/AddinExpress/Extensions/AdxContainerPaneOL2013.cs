// Stands in for Add-in Express's AdxContainerPaneOL2013 (outside code that can't be had): the container pane kind for Outlook 2013.
namespace AddinExpress.Extensions
{
    public class AdxContainerPaneOL2013 : AdxContainerPane
    {
        public AdxContainerPaneOL2013(AdxContainer container) : base(container)
        {
        }
    }
}
