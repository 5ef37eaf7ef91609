// Stands in for DevExpress.XtraBars.Ribbon.RibbonBarItems (outside code that can't be had): the items a ribbon owns.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonBarItems : System.Collections.Generic.List<DevExpress.XtraBars.BarItem>
    {
    }
}
