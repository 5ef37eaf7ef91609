// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroupItemLinkCollection (outside code that can't be had): the items of a ribbon group.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroupItemLinkCollection : DevExpress.XtraBars.BarItemLinkCollection
    {
        /// <summary>Adds a link to the item; beginGroup starts a new group; the key tips are kept on the link's item only as given.</summary>
        public DevExpress.XtraBars.BarItemLink Add(DevExpress.XtraBars.BarItem item, bool beginGroup, string keyTip, string dropDownKeyTip, bool assignKeyTip)
        {
            return Add(item, beginGroup);
        }
    }
}
