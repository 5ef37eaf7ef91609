// Stands in for DevExpress.XtraBars.Ribbon.RibbonControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonControl : System.Windows.Forms.Control
    {
    }
}
