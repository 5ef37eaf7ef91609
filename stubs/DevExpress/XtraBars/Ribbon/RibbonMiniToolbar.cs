// Stands in for DevExpress.XtraBars.Ribbon.RibbonMiniToolbar (outside code that can't be had): the mini toolbar component the forms declare.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonMiniToolbar : System.ComponentModel.Component
    {
    }
}
