// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroupCollection (outside code that can't be had): the groups of a ribbon page.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroupCollection : System.Collections.Generic.List<RibbonPageGroup>
    {
    }
}
