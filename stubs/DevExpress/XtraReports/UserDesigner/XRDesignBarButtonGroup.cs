// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup (outside code that can't be had): a group of designer buttons.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignBarButtonGroup : DevExpress.XtraBars.BarButtonGroup
    {
    }
}
