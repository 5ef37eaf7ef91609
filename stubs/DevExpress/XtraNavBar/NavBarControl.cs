// Stands in for DevExpress.XtraNavBar.NavBarControl (outside code that can't be had): a navigation bar.
namespace DevExpress.XtraNavBar
{
    public class NavBarControl : System.Windows.Forms.Control
    {
    }
}
