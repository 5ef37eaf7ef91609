// Stands in for DevExpress.XtraBars.Ribbon.RibbonSearchEditItem (outside code that can't be had): the ribbon's own search box item.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonSearchEditItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
