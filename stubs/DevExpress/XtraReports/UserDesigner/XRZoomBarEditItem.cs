// Stands in for DevExpress.XtraReports.UserDesigner.XRZoomBarEditItem (outside code that can't be had): the designer's zoom box on a bar.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRZoomBarEditItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
