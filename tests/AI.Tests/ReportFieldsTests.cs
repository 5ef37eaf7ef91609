using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Act.UI;
using Xunit;

namespace AI.Tests
{
    /// <summary>The AI report designer's Add Report Fields, as the settings window's Modify opens a saved report.</summary>
    public class ReportFieldsTests
    {
        /// <summary>
        /// A saved AI report of contacts (its layout and its .ai definition) opened by Report.Modify, as the settings
        /// window's report list opens it: the designer's Add Report Fields lists the table's columns through ACT!'s OLE DB
        /// provider, leaving out the one already on the report, and the field ticked joins the definition's fields and select.
        /// </summary>
        [Fact]
        public void AddReportFieldsListsTheTableAndAddsTheTicked()
        {
            string data = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N"), "sample.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(data));
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), data);
            string repx = Path.Combine(Path.GetDirectoryName(data), "Contacts.repx");
            new Gallanex.AI.Reports.XtraReportAi().SaveLayoutToXml(repx);
            File.WriteAllText(repx + ".ai", "{\"TableName\":\"CONTACT\",\"Select\":\"c.[CONTACTID]\",\"From\":\"CONTACT c\",\"Fields\":[{\"Name\":\"CONTACTID\"}]}");

            string[] listed = null;
            var hand = new Timer { Interval = 150 };
            hand.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (!form.Visible || form.Tag as string == "seen") continue;
                    if (form is Gallanex.AI.UI.forms.frmAddReportFields)
                    {
                        form.Tag = "seen";
                        var list = (DevExpress.XtraEditors.CheckedListBoxControl)form.Controls.Find("lstFields", true)[0];
                        listed = Enumerable.Range(0, list.ItemCount).Select(i => Convert.ToString(list.Items[i].Value)).ToArray();
                        list.SetItemChecked(Array.IndexOf(listed, "Phone"), true);
                        form.BeginInvoke(new Action(() => ((Button)form.Controls.Find("btnAdd", true)[0]).PerformClick()));
                    }
                    else if (form is DevExpress.XtraReports.UserDesigner.XRDesignRibbonForm designer)
                    {
                        form.Tag = "seen";
                        var add = designer.RibbonControl.Items.OfType<DevExpress.XtraBars.BarButtonItem>().Single(i => i.Name == "btnAddReportFields");
                        form.BeginInvoke(new Action(() => { add.PerformClick(); form.Close(); }));
                    }
                    else if (form.GetType().Name.Contains("MessageBox")) form.DialogResult = DialogResult.OK;
                }
            };
            hand.Start();
            try
            {
                using (var app = new ActApplication())
                {
                    app.Show();
                    app.Logon(data, "Alex Reed", "");
                    Gallanex.AI.UI.helpers.Report.Modify(app, app.ActFramework, null, repx);
                }
            }
            finally
            {
                hand.Dispose();
            }

            Assert.Contains("Phone", listed);
            Assert.Contains("FULLNAME", listed);
            Assert.DoesNotContain("CONTACTID", listed);
            string ai = File.ReadAllText(repx + ".ai");
            Assert.Contains("\"Name\": \"Phone\"", ai);
            Assert.Contains("\"Select\": \"c.[CONTACTID], c.[Phone]\"", ai);
        }
    }
}
