using System.IO;
using System.Linq;
using System.Windows.Forms;
using Gallanex.AI;
using Gallanex.AI.UI;
using Gallanex.AI.UI.forms;
using Xunit;

namespace AI.Tests
{
    /// <summary>Impact Studio's Run Report on a saved AI report, behind the licence check.</summary>
    public class RunReportPreviewTests
    {
        /// <summary>
        /// An AI report of contacts saved in the workgroup's Reports folder (its layout and its .ai definition): Run
        /// Report on it opens its preview, whose document holds the sample contacts' names and cities.
        /// </summary>
        [Fact]
        public void RunReportPreviewsTheSavedReportsRows()
        {
            string[] lines = null;
            ReportMenuAndPanelOptionTests.WithPlugin(form =>
            {
                if (!(form is frmReportPreview)) return false;
                string csv = Path.GetTempFileName();
                form.Controls.OfType<DevExpress.XtraPrinting.Control.PrintControl>().Single().PrintingSystem.ExportToCsv(csv, new DevExpress.XtraPrinting.CsvExportOptions());
                lines = File.ReadAllLines(csv);
                form.Close();
                return true;
            }, (app, plugin) =>
            {
                var preferences = (PreferencesAI)ReportMenuAndPanelOptionTests.Field(plugin, "Preferences");
                string repx = Path.Combine(preferences.PreferenceFolderActReports, "Contacts.repx");
                new Gallanex.AI.Reports.XtraReportAi { Name = "Contacts" }.SaveLayout(repx);
                File.WriteAllText(repx + ".ai", "{\"TableName\":\"CONTACT\",\"Select\":\"c.[FULLNAME], c.[BUSINESS_CITY]\",\"From\":\"CONTACT c\"," +
                    "\"OrderBy\":\"c.[FULLNAME]\",\"Fields\":[{\"Name\":\"FULLNAME\"},{\"Name\":\"BUSINESS_CITY\"}]}");

                ToolStripMenuItem studio = ReportMenuAndPanelOptionTests.MenuItem(app.MainMenuStrip.Items, AIAU.Gallanex_URN_ViewName);
                studio.ShowDropDown();
                ToolStripMenuItem report = ReportMenuAndPanelOptionTests.MenuItem(studio.DropDownItems, AIAU.Gallanex_URN_ViewName + "/Reports/Contacts");
                studio.HideDropDown();
                report.PerformClick();
            });
            Assert.Equal(new[] { "FULLNAME,BUSINESS_CITY", "Alex Reed,Springfield", "Dana Moss,Springfield", "Lee Carter,Riverton", "Pat Nguyen,Lakeside", "Sam Ortiz,Riverton" }, lines);
        }
    }
}
