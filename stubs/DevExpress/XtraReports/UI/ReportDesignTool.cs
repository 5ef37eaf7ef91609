// Stands in for DevExpress.XtraReports.UI.ReportDesignTool (outside code that can't be had): opens a report in the
// designer's ribbon window.
namespace DevExpress.XtraReports.UI
{
    public class ReportDesignTool
    {
        private readonly XtraReport report;
        private DevExpress.XtraReports.UserDesigner.XRDesignRibbonForm designRibbonForm;

        public ReportDesignTool(XtraReport report) { this.report = report; }

        /// <summary>The designer's ribbon window (made on first use).</summary>
        public DevExpress.XtraReports.UserDesigner.XRDesignRibbonForm DesignRibbonForm
        {
            get { return designRibbonForm ?? (designRibbonForm = new DevExpress.XtraReports.UserDesigner.XRDesignRibbonForm()); }
        }

        /// <summary>Opens the report in the designer window and shows it until it is closed.</summary>
        public void ShowRibbonDesignerDialog()
        {
            DesignRibbonForm.DesignMdiController.OpenReport(report);
            DesignRibbonForm.ShowDialog();
        }
    }
}
