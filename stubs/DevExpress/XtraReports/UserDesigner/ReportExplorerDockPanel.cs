// Stands in for DevExpress.XtraReports.UserDesigner.ReportExplorerDockPanel (outside code that can't be had): the designer's report explorer panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class ReportExplorerDockPanel : DesignDockPanel
    {
    }
}
