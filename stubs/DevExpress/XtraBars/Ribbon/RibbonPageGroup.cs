// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroup (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroup
    {
    }
}
