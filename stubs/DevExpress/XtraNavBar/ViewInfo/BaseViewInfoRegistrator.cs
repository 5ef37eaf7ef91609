// Stands in for DevExpress.XtraNavBar.ViewInfo.BaseViewInfoRegistrator (outside code that can't be had):
// a paint style of a navigation bar (the type of NavBarControl.View).
namespace DevExpress.XtraNavBar.ViewInfo
{
    public class BaseViewInfoRegistrator
    {
    }
}
