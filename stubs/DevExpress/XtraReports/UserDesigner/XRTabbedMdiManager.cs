// Stands in for DevExpress.XtraReports.UserDesigner.XRTabbedMdiManager (outside code that can't be had): the designer's tabs of reports.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRTabbedMdiManager : System.ComponentModel.Component
    {
    }
}
