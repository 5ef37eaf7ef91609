// Stands in for DevExpress.XtraNavBar.ViewInfo.StackedNavBarViewInfoRegistrator (outside code that can't
// be had): the paint style whose groups are stacked one under another.
namespace DevExpress.XtraNavBar.ViewInfo
{
    public class StackedNavBarViewInfoRegistrator : BaseViewInfoRegistrator
    {
    }
}
