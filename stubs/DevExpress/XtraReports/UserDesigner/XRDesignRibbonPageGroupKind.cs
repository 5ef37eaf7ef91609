// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind (outside code that can't be had): which commands a designer ribbon group holds
namespace DevExpress.XtraReports.UserDesigner
{
    public enum XRDesignRibbonPageGroupKind
    {
        Custom,
        Report,
        Edit,
        Font,
        Alignment,
        SizeAndLayout,
        Layout,
        Zoom,
        View,
        Scripts,
        HtmlNavigation
    }
}
