// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroupItemLinkCollection (outside code that can't be had): the items of a ribbon group.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroupItemLinkCollection : DevExpress.XtraBars.BarItemLinkCollection
    {
    }
}
