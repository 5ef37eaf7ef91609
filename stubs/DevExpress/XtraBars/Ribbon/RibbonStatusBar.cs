// Stands in for DevExpress.XtraBars.Ribbon.RibbonStatusBar (outside code that can't be had): the ribbon's status bar, a plain control.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonStatusBar : System.Windows.Forms.Control
    {
    }
}
