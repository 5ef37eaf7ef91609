// Stands in for DevExpress.XtraBars.BarItemLinkCollection (outside code that can't be had): the items a ribbon group or menu shows, in order.
namespace DevExpress.XtraBars
{
    public class BarItemLinkCollection : System.Collections.Generic.List<BarItemLink>
    {
        public BarItemLink Add(BarItem item)
        {
            return Add(item, false);
        }

        /// <summary>Adds a link to the item; beginGroup starts a new group (a separator before it).</summary>
        public BarItemLink Add(BarItem item, bool beginGroup)
        {
            var link = new BarItemLink(item) { BeginGroup = beginGroup };
            base.Add(link);
            return link;
        }
    }
}
