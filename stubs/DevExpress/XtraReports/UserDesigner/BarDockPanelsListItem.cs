// Stands in for DevExpress.XtraReports.UserDesigner.BarDockPanelsListItem (outside code that can't be had): the bar item listing the designer's panels.
namespace DevExpress.XtraReports.UserDesigner
{
    public class BarDockPanelsListItem : DevExpress.XtraBars.BarListItem
    {
        public XRDesignDockManager DockManager { get; set; }
        public bool ShowCustomizationItem { get; set; }
        public bool ShowDockPanels { get; set; }
        public bool ShowToolbars { get; set; }
    }
}
