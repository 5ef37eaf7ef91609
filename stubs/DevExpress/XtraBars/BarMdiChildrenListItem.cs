// Stands in for DevExpress.XtraBars.BarMdiChildrenListItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarMdiChildrenListItem : BarItem
    {
    }
}
