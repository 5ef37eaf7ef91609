// Stands in for DevExpress.XtraReports.UI.GroupFooterBand (outside code that can't be had): the band after a group of rows.
namespace DevExpress.XtraReports.UI
{
    public class GroupFooterBand : Band
    {
    }
}
