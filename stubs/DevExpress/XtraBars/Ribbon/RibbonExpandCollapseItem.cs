// Stands in for DevExpress.XtraBars.Ribbon.RibbonExpandCollapseItem (outside code that can't be had): the ribbon's own minimize button item.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonExpandCollapseItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
