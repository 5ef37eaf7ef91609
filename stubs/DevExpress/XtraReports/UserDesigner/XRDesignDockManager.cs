// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignDockManager (outside code that can't be had): the designer's dock panels.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignDockManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public XRDesignDockManager() { }

        public XRDesignDockManager(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public DevExpress.XtraBars.Docking.DockingOptions DockingOptions { get; } = new DevExpress.XtraBars.Docking.DockingOptions();
        public System.Windows.Forms.ContainerControl Form { get; set; }
        public System.Collections.Generic.List<DevExpress.XtraBars.Docking.DockPanel> HiddenPanels { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.Docking.DockPanel>();
        public DevExpress.Utils.ImageCollectionStreamer ImageStream { get; set; }
        public System.Collections.Generic.List<string> TopZIndexControls { get; } = new System.Collections.Generic.List<string>();
        public XRDesignPanel XRDesignPanel { get; set; }

        /// <summary>The panels docked to the form's sides, as added.</summary>
        public System.Collections.Generic.List<DevExpress.XtraBars.Docking.DockPanel> RootPanels { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.Docking.DockPanel>();

        /// <summary>The designer's panel of that kind among the hidden panels (Nothing when there is none).</summary>
        public DevExpress.XtraBars.Docking.DockPanel this[DesignDockPanelType panelType]
        {
            get
            {
                foreach (DevExpress.XtraBars.Docking.DockPanel panel in HiddenPanels)
                {
                    if (panel.GetType().Name == panelType.ToString() + "DockPanel") return panel;
                }
                return null;
            }
        }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
