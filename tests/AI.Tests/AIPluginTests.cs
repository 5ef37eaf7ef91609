using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Windows.Forms;
using Act.UI;
using Gallanex.AI;
using Gallanex.AI.UI;
using Xunit;

namespace AI.Tests
{
    /// <summary>The AI plug-in (AIAU) as the host's loader joins it, behind its licence check.</summary>
    public class AIPluginTests
    {
        private static string SampleCopy()
        {
            string file = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N"), "sample.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file);
            return file;
        }

        private static object Field(object owner, string name)
        {
            return owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(owner);
        }

        private static ToolStripMenuItem MenuItem(ToolStripItemCollection items, string urn)
        {
            foreach (ToolStripMenuItem item in items.OfType<ToolStripMenuItem>())
            {
                if (item.Name == urn) return item;
                ToolStripMenuItem found = MenuItem(item.DropDownItems, urn);
                if (found != null) return found;
            }
            return null;
        }

        /// <summary>
        /// ActHost's start: the loader finds AIAU, OnLoad, logon. The logon runs the licence check: the
        /// registration has no key, so the AI nag window opens (closed here, as a user would) and the plug-in
        /// goes on in its demo state, not registered, with its Impact Studio menu, whose About opens its settings window.
        /// </summary>
        [Fact]
        public void PluginLoadsBehindItsLicenceCheck()
        {
            var plugins = ActHost.PluginLoader.CreatePlugins(typeof(AIAU).Assembly);
            AIAU plugin = Assert.Single(plugins.OfType<AIAU>());

            bool nagSeen = false, settingsSeen = false;
            string error = null;
            var hand = new Timer { Interval = 150 };
            hand.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (!form.Visible) continue;
                    if (form is Gallanex.AI.registration.frmNagRegistrationAI) { nagSeen = true; form.Close(); }
                    else if (form is Gallanex.AI.UI.forms.frmAbout) { settingsSeen = true; form.Close(); }
                    else if (form is Gallanex.AI.UI.forms.frmAiError)
                    {
                        // the plug-in's error window: the exception it shows
                        error = error ?? form.GetType().GetFields(BindingFlags.Instance | BindingFlags.NonPublic)
                            .Select(f => f.GetValue(form)).OfType<Exception>().Select(x => x.ToString()).FirstOrDefault() ?? form.Text;
                        form.Close();
                    }
                    else if (form.GetType().Name.Contains("MessageBox")) form.DialogResult = DialogResult.OK;
                }
            };
            hand.Start();
            using (var app = new ActApplication())
            {
                plugin.OnLoad(app);
                app.Show();
                app.Logon(SampleCopy(), "Alex Reed", "");
                hand.Stop();

                Assert.True(nagSeen, "the licence check opened no nag window");
                Assert.Null(error);
                Assert.IsType<RegistrationAI>(Field(plugin, "Registration"));
                var mode = (GallanexEnumorators.ProductMode)Field(plugin, "ProductMode");
                Assert.NotEqual(GallanexEnumorators.ProductMode.Registered, mode);
                Assert.NotEqual(GallanexEnumorators.ProductMode.NotSet, mode);
                ToolStripMenuItem about = MenuItem(app.MainMenuStrip.Items, "act-ui://com.act/application/menu/tools/GallanexAIUI/About");
                Assert.NotNull(about);

                // Its About item (the command the host's menu runs) opens the settings window.
                hand.Start();
                app.ExecuteCommand(about.Name);
                hand.Stop();
                Assert.Null(error);
                Assert.True(settingsSeen, "the About item opened no settings window");
                plugin.OnUnLoad();
            }
        }

        /// <summary>
        /// The AI panel docks into the contact detail view once and stays there: after the user goes to the
        /// groups and back to the contacts, the panel and its splitter are still in the view, not disposed.
        /// </summary>
        [Fact]
        public void AIPanelStaysInTheContactDetailViewWhenItIsShownAgain()
        {
            AIAU plugin = ActHost.PluginLoader.CreatePlugins(typeof(AIAU).Assembly).OfType<AIAU>().Single();
            string error = null;
            var hand = new Timer { Interval = 150 };
            hand.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (!form.Visible) continue;
                    if (form is Gallanex.AI.UI.forms.frmAiError)
                        error = error ?? form.GetType().GetFields(BindingFlags.Instance | BindingFlags.NonPublic)
                            .Select(f => f.GetValue(form)).OfType<Exception>().Select(x => x.ToString()).FirstOrDefault() ?? form.Text;
                    form.Close();
                }
            };
            hand.Start();
            using (var app = new ActApplication())
            {
                plugin.OnLoad(app);
                app.Show();
                app.Logon(SampleCopy(), "Alex Reed", "");
                ((PreferencesAI)Field(plugin, "Preferences")).SetValue("CurrentView.Contact_DetailView.Visible", "TRUE");
                app.UIContactManager.ShowDetailView();
                var panel = (Control)Field(plugin, "pnlContactDetails");
                app.UIGroupManager.ShowListView();
                app.UIContactManager.ShowDetailView();
                hand.Stop();

                Assert.Null(error);
                Assert.Same(app.CurrentView, panel.Parent);
                Assert.False(((Control)Field(plugin, "pnlContactDetailsSplitter")).IsDisposed);
                plugin.OnUnLoad();
            }
        }

        /// <summary>
        /// The AI registration keeps its own record (RegistrationAIHost.xml) beside Impact's, so that Impact's
        /// record and key are not taken for the AI's.
        /// </summary>
        [Fact]
        public void RegistrationKeepsTheAIRecordApart()
        {
            string folder = Path.Combine(Path.GetTempPath(), "reg-" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(folder);
            var registration = new RegistrationAI(null, GallanexEnumorators.PluginMode.ACT, "DCIMP8AI", "1.0", "Impact Studio", "Gallanex",
                "dchAI.drv", "Impact Studio", "https://www.publisher.example", folder, folder, DataProtectionScope.CurrentUser);
            Assert.True(File.Exists(folder + "RegistrationAIHost.xml"));
            Assert.False(File.Exists(folder + "RegistrationDataHost.xml"));
            Assert.Equal(string.Empty, Convert.ToString(registration.RegDataTable.Rows[0]["SerialNumber"]));
        }
    }
}
