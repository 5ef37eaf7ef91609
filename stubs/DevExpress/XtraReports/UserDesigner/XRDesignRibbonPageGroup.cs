// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup (outside code that can't be had): a group of the designer's ribbon page.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignRibbonPageGroup : DevExpress.XtraBars.Ribbon.RibbonPageGroup
    {
        public XRDesignRibbonPageGroupKind Kind { get; set; }
    }
}
