// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignPanelListener (outside code that can't be had): joins a designer control (a dock panel) to the active design panel
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignPanelListener
    {
        /// <summary>The control that follows the active design panel, as set.</summary>
        public object DesignControl { get; set; }
    }
}
