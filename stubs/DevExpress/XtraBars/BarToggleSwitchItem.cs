// Stands in for DevExpress.XtraBars.BarToggleSwitchItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarToggleSwitchItem : BarItem
    {
    }
}
