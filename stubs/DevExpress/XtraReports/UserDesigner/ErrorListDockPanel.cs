// Stands in for DevExpress.XtraReports.UserDesigner.ErrorListDockPanel (outside code that can't be had): the designer's error list panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class ErrorListDockPanel : DesignDockPanel
    {
    }
}
