using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Serialization;
using Act.UI;
using CustomAIControls;
using Gallanex.AI.UI;
using Xunit;

// The plug-in tests drive WinForms windows, which must not run on two threads at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AI.Tests
{
    /// <summary>The designer overlay, opened from the AI panel of the plug-in as the host's loader joins it.</summary>
    public class DesignerOverlayTests
    {
        /// <summary>
        /// The sample database whose contact detail layout is Contact.cly, with <paramref name="saved"/> as its AI layout;
        /// behind the licence check (the nag window closed, the demo state) the plug-in is loaded and logged on, and the
        /// panel's Designer lays the overlay over the detail view. The act gets the AI layout's file, the title of an AI
        /// error window shown while logging on (closed), the detail view and the overlay.
        /// </summary>
        private static void WithDesigner(ButtonLayout saved, Action<string, string, Control, DesignOverlay> act)
        {
            string data = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N"), "sample.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(data));
            File.WriteAllText(data, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"))
                .Replace("</ActDatabase>", "<Preference><Key>/CONTACT/DEFAULTLAYOUT</Key><Value>Contact.cly</Value></Preference></ActDatabase>"));
            string layouts = Path.Combine(Path.GetDirectoryName(data), "sample-database files", "Layouts");
            Directory.CreateDirectory(layouts);
            string aiLayout = Path.Combine(layouts, "Contact.cly.ai");
            using (var file = File.Create(aiLayout)) new XmlSerializer(typeof(ButtonLayout)).Serialize(file, saved);

            AIAU plugin = Assert.Single(ActHost.PluginLoader.CreatePlugins(typeof(AIAU).Assembly).OfType<AIAU>());
            string error = null;
            var hand = new Timer { Interval = 150 };
            hand.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (!form.Visible) continue;
                    if (form is Gallanex.AI.registration.frmNagRegistrationAI) form.Close();
                    else if (form is Gallanex.AI.UI.forms.frmAiError) { error = error ?? form.Text; form.Close(); }
                }
            };
            hand.Start();
            using (var app = new ActApplication())
            {
                plugin.OnLoad(app);
                app.Show();
                app.Logon(data, "Alex Reed", "");
                hand.Stop();

                Control detail = app.Controls.Find("PanelDetail", true).Single();
                ((Button)app.Controls.Find("btnDesigner", true).Single()).PerformClick();
                Application.DoEvents();
                act(aiLayout, error, detail, detail.Controls.OfType<DesignOverlay>().Single());
                plugin.OnUnLoad();
            }
        }

        /// <summary>
        /// Behind the licence check (the nag window closed, the demo state), the panel's Designer lays the overlay
        /// over the contact detail layout with the AI layout's button; the button is selected and moved, and the
        /// toolbar's Close saves the layout, after which the plug-in puts the button back on the layout at its new place.
        /// </summary>
        [Fact]
        public void DesignerMovesAButtonAndSavesTheLayout()
        {
            var saved = new ButtonLayout();
            saved.Buttons.Add(new ButtonLayoutInfo { ButtonName = "Call back", EventType = Enumerators.AiDesignMode.Button, Left = 40, Top = 120, Width = 100, Height = 30 });
            WithDesigner(saved, (aiLayout, error, detail, overlay) =>
            {
                Assert.Null(error);
                ButtonAI button = overlay.Controls.OfType<ButtonAI>().Single(b => b.ButtonName == "Call back");
                Assert.Equal(40, button.Left);
                // A click on the button selects it (the right button: no drag); the overlay moves the selection.
                typeof(Control).GetMethod("OnMouseDown", BindingFlags.Instance | BindingFlags.NonPublic)
                    .Invoke(button, new object[] { new MouseEventArgs(MouseButtons.Right, 1, 50, 15, 0) });
                overlay.MoveSelectedButton(10, 0);

                var close = (Button)overlay.Toolbar.Controls.Find("btnClose", true).Single();
                close.PerformClick();
                Application.DoEvents();

                Assert.Empty(detail.Controls.OfType<DesignOverlay>());
                ButtonLayoutInfo info;
                using (var file = File.OpenRead(aiLayout)) info = ((ButtonLayout)new XmlSerializer(typeof(ButtonLayout)).Deserialize(file)).Buttons.Single();
                Assert.Equal(50, info.Left);
                Assert.Equal("Contact", info.LayoutName);
                ButtonAI placed = detail.Controls.OfType<ButtonAI>().Single(b => b.ButtonName == "Call back");
                Assert.Equal(50, placed.Left);
            });
        }

        /// <summary>
        /// Two overlapping buttons of the AI layout, saved with ZIndex 0 (frontmost, as the designer saves a child
        /// index) and 1: the designer and, after its Close, the contact detail layout keep the ZIndex 0 button in front.
        /// </summary>
        [Fact]
        public void DesignerAndLayoutKeepTheSavedStackingOrder()
        {
            var saved = new ButtonLayout();
            saved.Buttons.Add(new ButtonLayoutInfo { ButtonName = "Front", EventType = Enumerators.AiDesignMode.Button, Left = 40, Top = 120, Width = 100, Height = 30, ZIndex = 0 });
            saved.Buttons.Add(new ButtonLayoutInfo { ButtonName = "Back", EventType = Enumerators.AiDesignMode.Button, Left = 60, Top = 130, Width = 100, Height = 30, ZIndex = 1 });
            WithDesigner(saved, (aiLayout, error, detail, overlay) =>
            {
                Func<Control, string, int> index = (parent, name) => parent.Controls.GetChildIndex(parent.Controls.OfType<ButtonAI>().Single(b => b.ButtonName == name));
                Assert.True(index(overlay, "Front") < index(overlay, "Back"));

                ((Button)overlay.Toolbar.Controls.Find("btnClose", true).Single()).PerformClick();
                Application.DoEvents();
                Assert.True(index(detail, "Front") < index(detail, "Back"));
            });
        }
    }
}
