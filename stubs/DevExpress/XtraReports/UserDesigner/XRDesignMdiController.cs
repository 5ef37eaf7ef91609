// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignMdiController (outside code that can't be had): the designer of several reports.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignMdiController : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public XRDesignMdiController() { }

        public XRDesignMdiController(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public System.Windows.Forms.Form Form { get; set; }
        public System.Windows.Forms.Control ContainerControl { get; set; }
        public DevExpress.XtraBars.BarAndDockingController Controller { get; set; }
        public DevExpress.XtraTabbedMdi.XtraTabbedMdiManager XtraTabbedMdiManager { get; set; }
        public System.Collections.Generic.List<XRDesignPanelListener> DesignPanelListeners { get; } = new System.Collections.Generic.List<XRDesignPanelListener>();

        /// <summary>The design panel of the report opened last (Nothing before one is opened).</summary>
        public XRDesignPanel ActiveDesignPanel { get; private set; }

        /// <summary>Raised when a report has been loaded into a design panel.</summary>
        public event DesignerLoadedEventHandler DesignPanelLoaded;

        private readonly System.Collections.Generic.List<ICommandHandler> commandHandlers = new System.Collections.Generic.List<ICommandHandler>();

        /// <summary>Adds a command handler to every design panel the controller opens (and to the active one).</summary>
        public void AddCommandHandler(ICommandHandler handler)
        {
            commandHandlers.Add(handler);
            if (ActiveDesignPanel != null) ActiveDesignPanel.AddCommandHandler(handler);
        }

        /// <summary>Opens the report in a design panel on the form (or the container control) and makes it the active panel.</summary>
        public XRDesignPanel OpenReport(DevExpress.XtraReports.UI.XtraReport report)
        {
            var panel = new XRDesignPanel { Dock = System.Windows.Forms.DockStyle.Fill };
            System.Windows.Forms.Control host = ContainerControl ?? Form;
            if (host != null) { host.Controls.Add(panel); panel.BringToFront(); }
            ActiveDesignPanel = panel;
            foreach (ICommandHandler handler in commandHandlers) panel.AddCommandHandler(handler);
            panel.OpenReport(report);
            DesignPanelLoaded?.Invoke(this, new DesignerLoadedEventArgs(panel.DesignerHost));
            return panel;
        }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
