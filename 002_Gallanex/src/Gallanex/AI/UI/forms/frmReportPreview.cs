using System;
using System.IO;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;
using Gallanex.AI.Reports;

namespace Gallanex.AI.UI.forms
{
    /// <summary>
    /// The preview of an AI report. No folder holds it: written from its callers (Report.Run, for a saved .repx
    /// file or a report in hand) in its plainest working form: the report's document in a print preview.
    /// </summary>
    public class frmReportPreview : Form
    {
        internal readonly DevExpress.XtraPrinting.Control.PrintControl printControl = new DevExpress.XtraPrinting.Control.PrintControl();

        /// <summary>The report shown.</summary>
        internal XtraReportAi Report { get; }

        public frmReportPreview(ActApplication hostApplication, ActFramework hostFramework, PreferencesAI preferences, string reportRepxFileName)
            : this(hostApplication, hostFramework, preferences, LoadReport(hostApplication, hostFramework, reportRepxFileName))
        {
        }

        public frmReportPreview(ActApplication hostApplication, ActFramework hostFramework, PreferencesAI preferences, XtraReportAi report)
        {
            Report = report;
            Text = "Report Preview";
            Width = 900; Height = 700;
            StartPosition = FormStartPosition.CenterParent;
            printControl.Name = "printControl";
            printControl.Dock = DockStyle.Fill;
            Controls.Add(printControl);
            report.CreateDocument();
            printControl.PrintingSystem = report.PrintingSystem;
        }

        /// <summary>The saved report loaded as Report.Modify loads it: layout, AI data on the database, current records, rows.</summary>
        private static XtraReportAi LoadReport(ActApplication hostApplication, ActFramework hostFramework, string fileName)
        {
            var report = new XtraReportAi { ReportPath = fileName };
            using (var stream = new FileStream(fileName, FileMode.Open, FileAccess.Read))
                DevExpress.Utils.DeserializationSettings.InvokeTrusted(() => report.LoadLayoutFromXml(stream, true));
            report.LoadAiFromFile(fileName, hostFramework.CurrentACTOLEDB2, hostFramework.CurrentDatabase);
            ReportHelpers.AttachCurrentContext(report, hostApplication);
            report.RefreshDataSet();
            return report;
        }
    }
}
