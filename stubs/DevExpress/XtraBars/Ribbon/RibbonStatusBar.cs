// Stands in for DevExpress.XtraBars.Ribbon.RibbonStatusBar (outside code that can't be had): the ribbon's status bar, a plain control.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonStatusBar : System.Windows.Forms.Control
    {
        public RibbonControl Ribbon { get; set; }

        /// <summary>The items the status bar shows, in order.</summary>
        public DevExpress.XtraBars.BarItemLinkCollection ItemLinks { get; } = new DevExpress.XtraBars.BarItemLinkCollection();
    }
}
