// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonForm (outside code that can't be had): the report
// designer's ribbon window: its ribbon (with its Home page; the designer's own commands are not drawn), the MDI
// controller that opens reports in design panels on it, and its dock panels (field list, property grid, report explorer).
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignRibbonForm : DevExpress.XtraBars.Ribbon.RibbonForm
    {
        public XRDesignRibbonForm()
        {
            Text = "Report Designer";
            RibbonControl = new DevExpress.XtraBars.Ribbon.RibbonControl { Dock = System.Windows.Forms.DockStyle.Top };
            RibbonControl.Pages.Add(new DevExpress.XtraBars.Ribbon.RibbonPage { Name = "ribbonPageHome", Text = "Home" });
            Ribbon = RibbonControl;
            Controls.Add(RibbonControl);
            DesignMdiController = new XRDesignMdiController { Form = this };
            DesignDockManager = new XRDesignDockManager { Form = this };
            foreach (var panel in new DevExpress.XtraBars.Docking.DockPanel[] { new FieldListDockPanel(), new PropertyGridDockPanel(), new ReportExplorerDockPanel() })
            {
                panel.Dock = System.Windows.Forms.DockStyle.Right;
                panel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden;
                DesignDockManager.HiddenPanels.Add(panel);
                Controls.Add(panel);
            }
        }

        public DevExpress.XtraBars.Ribbon.RibbonControl RibbonControl { get; }
        public XRDesignMdiController DesignMdiController { get; }
        public XRDesignDockManager DesignDockManager { get; }

        /// <summary>Whether the designer keeps its window and panel layout between sessions, as set.</summary>
        public bool SaveState { get; set; } = true;

        /// <summary>Shows or hides the dock panels of the given kinds.</summary>
        public void SetWindowVisibility(DesignDockPanelType panels, bool visible)
        {
            foreach (DesignDockPanelType kind in System.Enum.GetValues(typeof(DesignDockPanelType)))
            {
                if ((panels & kind) == 0) continue;
                var panel = DesignDockManager[kind];
                if (panel != null) panel.Visibility = visible ? DevExpress.XtraBars.Docking.DockVisibility.Visible : DevExpress.XtraBars.Docking.DockVisibility.Hidden;
            }
        }
    }
}
