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

        /// <summary>A saved AI report's .ai definition loaded on the sample database, as the preview loads it; its data set.</summary>
        private static System.Data.DataSet LoadAiData(string ai)
        {
            string data = Path.Combine(Path.GetTempPath(), "act-" + System.Guid.NewGuid().ToString("N"), "sample.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(data));
            File.Copy(Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), data);
            string repx = Path.Combine(Path.GetDirectoryName(data), "Report.repx");
            File.WriteAllText(repx + ".ai", ai);
            using (var app = new Act.UI.ActApplication())
            {
                app.Show();
                app.Logon(data, "Alex Reed", "");
                var report = new Gallanex.AI.Reports.XtraReportAi();
                report.LoadAiFromFile(repx, app.ActFramework.CurrentACTOLEDB2, app.ActFramework.CurrentDatabase);
                return (System.Data.DataSet)report.DataSource;
            }
        }

        /// <summary>
        /// The Springfield contacts with their opportunities as a child query: the sample's opportunities belong to
        /// contacts of other cities, and the report still loads, its contacts with no opportunity rows under them.
        /// </summary>
        [Fact]
        public void ChildRowsWithoutTheirParentDoNotFailTheRefresh()
        {
            System.Data.DataSet ds = LoadAiData("{\"TableName\":\"CONTACT\",\"Select\":\"c.[CONTACTID], c.[FULLNAME]\",\"From\":\"CONTACT c\"," +
                "\"BaseWhere\":\"c.[BUSINESS_CITY] = 'Springfield'\",\"OrderBy\":\"c.[FULLNAME]\",\"Fields\":[{\"Name\":\"FULLNAME\"}]," +
                "\"Children\":[{\"Name\":\"Opportunities\",\"Sql\":\"SELECT o.[CONTACTID], o.[NAME] FROM OPPORTUNITY o\",\"ParentKey\":\"CONTACTID\",\"ChildKey\":\"CONTACTID\"}]}");
            Assert.Equal(new[] { "Alex Reed", "Dana Moss" }, ds.Tables["CONTACT"].Rows.Cast<System.Data.DataRow>().Select(r => r["FULLNAME"].ToString()));
            Assert.Equal(2, ds.Tables["Opportunities"].Rows.Count);
            Assert.All(ds.Tables["CONTACT"].Rows.Cast<System.Data.DataRow>(), r => Assert.Empty(r.GetChildRows("CONTACT_Opportunities")));
        }

        /// <summary>A report whose criteria compare with an e-mail address lists the contact of that address.</summary>
        [Fact]
        public void AnEmailAddressInTheCriteriaIsKept()
        {
            System.Data.DataSet ds = LoadAiData("{\"TableName\":\"CONTACT\",\"Select\":\"c.[FULLNAME]\",\"From\":\"CONTACT c\"," +
                "\"BaseWhere\":\"c.[BUSINESS_EMAIL] = 'lee@example.org'\",\"Fields\":[{\"Name\":\"FULLNAME\"}]}");
            Assert.Equal(new[] { "Lee Carter" }, ds.Tables["CONTACT"].Rows.Cast<System.Data.DataRow>().Select(r => r["FULLNAME"].ToString()));
        }
    }
}
