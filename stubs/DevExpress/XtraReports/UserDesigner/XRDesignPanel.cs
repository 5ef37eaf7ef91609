// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignPanel (outside code that can't be had): the panel a report is designed in.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignPanel : System.Windows.Forms.Panel, System.IServiceProvider, System.ComponentModel.ISupportInitialize
    {
        private readonly System.Collections.Generic.List<ICommandHandler> commandHandlers = new System.Collections.Generic.List<ICommandHandler>();
        private readonly System.Windows.Forms.TreeView outline = new System.Windows.Forms.TreeView { Dock = System.Windows.Forms.DockStyle.Fill };
        private ReportDesignerHost host;

        public XRDesignPanel() { Controls.Add(outline); }

        /// <summary>The report being designed (Nothing before one is opened).</summary>
        public DevExpress.XtraReports.UI.XtraReport Report { get; private set; }

        public ReportState ReportState { get; set; }

        /// <summary>The designer host holding the report and its bands and controls.</summary>
        public System.ComponentModel.Design.IDesignerHost DesignerHost { get { return host; } }

        /// <summary>Raised when a report has been loaded into the panel's designer host.</summary>
        public event DesignerLoadedEventHandler DesignerHostLoaded;

        /// <summary>Loads the report into a new designer host (the report, then each band and control, sited by name),
        /// shows its outline and raises DesignerHostLoaded.</summary>
        public void OpenReport(DevExpress.XtraReports.UI.XtraReport report)
        {
            ReportState = ReportState.Opening;
            host = new ReportDesignerHost(null) { Loading = true };
            Report = report;
            host.RootComponent = report;
            host.Add(report, string.IsNullOrEmpty(report.Name) ? null : report.Name);
            // The outline is filled and expanded in one update, drawn once at its end.
            outline.BeginUpdate();
            outline.Nodes.Clear();
            System.Windows.Forms.TreeNode root = outline.Nodes.Add(report.DisplayName ?? report.Name ?? "Report");
            foreach (DevExpress.XtraReports.UI.Band band in report.Bands) AddToHost(band, root);
            root.ExpandAll();
            outline.EndUpdate();
            host.Loading = false;
            host.OnLoadComplete();
            ReportState = ReportState.Opened;
            DesignerHostLoaded?.Invoke(this, new DesignerLoadedEventArgs(host));
        }

        private void AddToHost(DevExpress.XtraReports.UI.XRControl control, System.Windows.Forms.TreeNode parent)
        {
            if (control.Site == null) host.Add(control, string.IsNullOrEmpty(control.Name) || host.Components[control.Name] != null ? null : control.Name);
            System.Windows.Forms.TreeNode node = parent.Nodes.Add(control.Name ?? control.GetType().Name);
            foreach (DevExpress.XtraReports.UI.XRControl child in control.Controls) AddToHost(child, node);
        }

        /// <summary>The designer services of the report's host (Nothing before a report is opened).</summary>
        public new object GetService(System.Type serviceType) { return host == null ? null : ((System.IServiceProvider)host).GetService(serviceType); }

        /// <summary>Handlers added last are asked first.</summary>
        public void AddCommandHandler(ICommandHandler handler) { commandHandlers.Insert(0, handler); }
        public void RemoveCommandHandler(ICommandHandler handler) { commandHandlers.Remove(handler); }

        public void ExecCommand(ReportCommand command) { ExecCommand(command, new object[0]); }

        /// <summary>Passes the command to the first handler that takes it, and on while a handler asks for the next one;
        /// past the last, the panel's own handling: NewReport opens a new blank report (its top margin, detail and bottom margin bands).</summary>
        public void ExecCommand(ReportCommand command, object[] args)
        {
            foreach (ICommandHandler handler in commandHandlers.ToArray())
            {
                bool useNextHandler = false;
                if (!handler.CanHandleCommand(command, ref useNextHandler)) continue;
                handler.HandleCommand(command, args);
                if (!useNextHandler) return;
            }
            if (command == ReportCommand.NewReport)
            {
                var report = new DevExpress.XtraReports.UI.XtraReport();
                report.Bands.AddRange(new DevExpress.XtraReports.UI.Band[] {
                    new DevExpress.XtraReports.UI.TopMarginBand { Name = "TopMargin" },
                    new DevExpress.XtraReports.UI.DetailBand { Name = "Detail" },
                    new DevExpress.XtraReports.UI.BottomMarginBand { Name = "BottomMargin" } });
                OpenReport(report);
            }
        }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The components selected in the designer.</summary>
        public object[] GetSelectedComponents()
        {
            var selection = GetService(typeof(System.ComponentModel.Design.ISelectionService)) as System.ComponentModel.Design.ISelectionService;
            if (selection == null) return new object[0];
            var list = new System.Collections.ArrayList(selection.GetSelectedComponents());
            return list.ToArray();
        }
    }
}
