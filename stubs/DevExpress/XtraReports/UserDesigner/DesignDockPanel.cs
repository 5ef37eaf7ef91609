// Stands in for DevExpress.XtraReports.UserDesigner.DesignDockPanel (outside code that can't be had): a dock panel of the report designer, joined to its design panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class DesignDockPanel : DevExpress.XtraBars.Docking.DockPanel
    {
        /// <summary>The design panel whose report the panel shows, as set.</summary>
        public XRDesignPanel XRDesignPanel { get; set; }
    }
}
