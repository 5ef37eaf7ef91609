// Stands in for DevExpress.XtraReports.UserDesigner.XRHtmlRibbonPage (outside code that can't be had): the designer's HTML view ribbon page.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRHtmlRibbonPage : DevExpress.XtraBars.Ribbon.RibbonPage
    {
    }
}
