// Stands in for DevExpress.XtraReports.UserDesigner.BarReportTabButtonsListItem (outside code that can't be had): the bar item listing the designer's tabs (designer, preview, scripts).
namespace DevExpress.XtraReports.UserDesigner
{
    public class BarReportTabButtonsListItem : DevExpress.XtraBars.BarListItem
    {
    }
}
