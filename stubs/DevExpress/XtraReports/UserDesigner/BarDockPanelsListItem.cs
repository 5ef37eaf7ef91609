// Stands in for DevExpress.XtraReports.UserDesigner.BarDockPanelsListItem (outside code that can't be had): the bar item listing the designer's panels.
namespace DevExpress.XtraReports.UserDesigner
{
    public class BarDockPanelsListItem : DevExpress.XtraBars.BarListItem
    {
    }
}
