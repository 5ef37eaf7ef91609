using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Act.UI;
using Gallanex.AI;
using Gallanex.AI.UI;
using Gallanex.AI.UI.forms;
using Xunit;

namespace AI.Tests
{
    /// <summary>Impact Studio's Run Report menu, the About window's Reports page and its panel option, behind the licence check.</summary>
    public class ReportMenuAndPanelOptionTests
    {
        internal static object Field(object owner, string name)
        {
            return owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(owner);
        }

        internal static ToolStripMenuItem MenuItem(ToolStripItemCollection items, string urn)
        {
            foreach (ToolStripMenuItem item in items.OfType<ToolStripMenuItem>())
            {
                if (item.Name == urn) return item;
                ToolStripMenuItem found = MenuItem(item.DropDownItems, urn);
                if (found != null) return found;
            }
            return null;
        }

        /// <summary>The host started with the plug-in, logged on behind its licence check (the nag closed); each
        /// window then opened is handed to <paramref name="onForm"/> (once), an error window fails the test.</summary>
        internal static void WithPlugin(Func<Form, bool> onForm, Action<ActApplication, AIAU> run)
        {
            AIAU plugin = ActHost.PluginLoader.CreatePlugins(typeof(AIAU).Assembly).OfType<AIAU>().Single();
            string file = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N"), "sample.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file);
            string error = null;
            var handled = new System.Collections.Generic.HashSet<Form>();
            var hand = new Timer { Interval = 150 };
            hand.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (!form.Visible || form is ActApplication || handled.Contains(form)) continue;
                    if (form is frmAiError) { error = error ?? form.Text; form.Close(); }
                    else if (form.GetType().Name.Contains("MessageBox")) form.DialogResult = DialogResult.OK;
                    else if (onForm(form)) handled.Add(form);
                    else form.Close();
                }
            };
            hand.Start();
            using (var app = new ActApplication())
            {
                plugin.OnLoad(app);
                app.Show();
                app.Logon(file, "Alex Reed", "");
                try { run(app, plugin); }
                finally { hand.Stop(); plugin.OnUnLoad(); }
            }
            Assert.Null(error);
        }

        /// <summary>
        /// A report in the workgroup's Reports folder: opening Impact Studio lists it under Run Report (the menu's
        /// handler, registered as a menu, builds the items as it opens) and a click runs it in its preview; the
        /// About window's Reports page shows its name in the grid, and Run there runs it too.
        /// </summary>
        [Fact]
        public void RunReportListsTheWorkgroupsReportsAndRunsThem()
        {
            int previews = 0;
            string shownName = null;
            WithPlugin(form =>
            {
                if (form is frmReportPreview) { previews++; form.Close(); return true; }
                var about = form as frmAbout;
                if (about == null) return false;
                ((Button)Field(about, "btnTabReports")).PerformClick();
                var grid = (DevExpress.XtraGrid.GridControl)Field(about, "grdReports");
                DataGridViewColumn column = grid.Columns.Cast<DataGridViewColumn>().FirstOrDefault(c => c.Visible && c.DataPropertyName == "ReportName");
                if (column != null && grid.Rows.Count > 0) shownName = Convert.ToString(grid.Rows[0].Cells[column.Index].Value);
                about.BeginInvoke(new Action(() => { if (shownName != null) ((Button)Field(about, "btnReportRun")).PerformClick(); about.Close(); }));
                return true;
            }, (app, plugin) =>
            {
                var preferences = (PreferencesAI)Field(plugin, "Preferences");
                new Gallanex.AI.Reports.XtraReportAi { Name = "Sales" }.SaveLayout(Path.Combine(preferences.PreferenceFolderActReports, "Sales.repx"));

                ToolStripMenuItem studio = MenuItem(app.MainMenuStrip.Items, AIAU.Gallanex_URN_ViewName);
                studio.ShowDropDown();
                ToolStripMenuItem report = MenuItem(studio.DropDownItems, AIAU.Gallanex_URN_ViewName + "/Reports/Sales");
                studio.HideDropDown();
                Assert.NotNull(report);
                report.PerformClick();
                Assert.Equal(1, previews);

                app.ExecuteCommand(AIAU.Gallanex_URN_ViewName + "/About");
                Assert.Equal("Sales", shownName);
                Assert.Equal(2, previews);
            });
        }

        /// <summary>
        /// The About window's "AI Studio docked to the right on the detail view": unticked and OK, the panel is gone
        /// from the contact detail view; ticked again and OK, it is back.
        /// </summary>
        [Fact]
        public void PanelOptionShowsAndHidesTheDetailPanel()
        {
            bool tick = false;
            WithPlugin(form =>
            {
                var about = form as frmAbout;
                if (about == null) return false;
                ((CheckBox)Field(about, "chkIsVisibleStudio")).Checked = tick;
                about.BeginInvoke(new Action(() => ((Button)Field(about, "btnOK")).PerformClick()));
                return true;
            }, (app, plugin) =>
            {
                var panel = (Control)Field(plugin, "pnlContactDetails");
                Assert.True(panel.Visible);
                app.ExecuteCommand(AIAU.Gallanex_URN_ViewName + "/About");
                Assert.False(panel.Visible);
                tick = true;
                app.ExecuteCommand(AIAU.Gallanex_URN_ViewName + "/About");
                Assert.True(panel.Visible);
            });
        }
    }
}
