// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonController (outside code that can't be had): joins the ribbon to the designer.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignRibbonController : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public XRDesignRibbonController() { }

        public XRDesignRibbonController(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public DevExpress.XtraBars.Ribbon.RibbonControl RibbonControl { get; set; }
        public DevExpress.XtraBars.Ribbon.RibbonStatusBar RibbonStatusBar { get; set; }
        public XRDesignDockManager XRDesignDockManager { get; set; }
        public XRDesignPanel XRDesignPanel { get; set; }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
