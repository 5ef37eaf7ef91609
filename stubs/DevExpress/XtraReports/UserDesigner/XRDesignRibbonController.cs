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

        public void BeginInit() { }

        /// <summary>At the end of the designer's settings, joins the ribbon's command items to the design panel:
        /// a click on one gives its command to the panel.</summary>
        public void EndInit()
        {
            if (RibbonControl == null) return;
            foreach (DevExpress.XtraBars.BarItem item in RibbonControl.Items)
            {
                var commandItem = item as CommandBarItem;
                if (commandItem != null) commandItem.ItemClick += (sender, e) => { if (XRDesignPanel != null) XRDesignPanel.ExecCommand(commandItem.Command); };
            }
        }
    }
}
