// Stands in for DevExpress.XtraReports.UserDesigner.ToolBoxDockPanel (outside code that can't be had): the designer's tool box panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class ToolBoxDockPanel : DesignDockPanel
    {
    }
}
