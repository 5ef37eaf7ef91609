// Stands in for DevExpress.XtraBars.Ribbon.ApplicationMenu (outside code that can't be had): the ribbon's application menu.
namespace DevExpress.XtraBars.Ribbon
{
    public class ApplicationMenu : System.ComponentModel.Component
    {
    }
}
