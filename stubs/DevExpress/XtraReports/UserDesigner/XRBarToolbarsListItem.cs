// Stands in for DevExpress.XtraReports.UserDesigner.XRBarToolbarsListItem (outside code that can't be had): the bar item listing the designer's tool bars.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRBarToolbarsListItem : DevExpress.XtraBars.BarListItem
    {
    }
}
