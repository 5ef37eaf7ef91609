// Stands in for DevExpress.XtraReports.UserDesigner.GroupAndSortDockPanel (outside code that can't be had): the designer's group and sort panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class GroupAndSortDockPanel : DesignDockPanel
    {
    }
}
