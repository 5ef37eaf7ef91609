// Stands in for DevExpress.XtraNavBar.NavBarGroup (outside code that can't be had): a group of a
// navigation bar (the type of NavBarControl.ActiveGroup).
namespace DevExpress.XtraNavBar
{
    public class NavBarGroup : System.ComponentModel.Component
    {
    }
}
