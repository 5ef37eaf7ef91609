// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignDockManager (outside code that can't be had): the designer's dock panels.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignDockManager : System.ComponentModel.Component
    {
    }
}
