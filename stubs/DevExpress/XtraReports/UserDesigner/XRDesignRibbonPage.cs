// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonPage (outside code that can't be had): the designer's ribbon page.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignRibbonPage : DevExpress.XtraBars.Ribbon.RibbonPage
    {
    }
}
