// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonController (outside code that can't be had): joins the ribbon to the designer.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignRibbonController : System.ComponentModel.Component
    {
    }
}
