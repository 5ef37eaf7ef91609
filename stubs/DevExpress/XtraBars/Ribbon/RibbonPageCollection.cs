// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageCollection (outside code that can't be had): the pages of a ribbon.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageCollection : System.Collections.Generic.List<RibbonPage>
    {
    }
}
