// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignMdiController (outside code that can't be had): the designer of several reports.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignMdiController : System.ComponentModel.Component
    {
    }
}
