using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Act.UI;
using Gallanex.UI.Designer;
using Gallanex.UI.Designer.Host;
using Xunit;

namespace Designer.Tests
{
    /// <summary>The designer opened over the ACT! stand-in's sample data, as a contact form opens it: a field
    /// taken from its existing-fields toolbox.</summary>
    public class ToolboxFieldTests
    {
        /// <summary>A double-click on the toolbox row places the tool as a drop does (Mono's designer
        /// makes no control from a dropped tool); any window that opens (the quick properties' field
        /// picker) is noted and cancelled.</summary>
        [Fact]
        public void AFieldFromTheExistingFieldsToolboxBecomesAControlBoundToThatField()
        {
            string dir = Path.Combine(Path.GetTempPath(), "designer-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            string data = Path.Combine(dir, "act.xml");
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), data);
            List<string> opened = new List<string>();
            Timer hand = new Timer { Interval = 150 };
            hand.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                {
                    opened.Add(f.GetType().Name);
                    f.DialogResult = DialogResult.Cancel;
                }
            };
            try
            {
                using (ActApplication app = new ActApplication())
                {
                    app.Show();
                    app.Logon(data, "Alex Reed", "");
                    using (DesignerShell shell = new DesignerShell(Path.Combine(dir, "Contact.dly"), null, "CONTACT", app.ActFramework, null, false, false))
                    {
                        shell.Show();
                        ListBox fields = (ListBox)typeof(DesignerShell).GetField("myToolboxExistingField", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(shell);
                        ToolboxItem city = fields.Items.Cast<ToolboxItem>().Single(t => t.DisplayName == "City");
                        fields.SelectedItem = city;
                        Rectangle row = fields.GetItemRectangle(fields.SelectedIndex);
                        hand.Start();
                        typeof(Control).GetMethod("OnMouseDown", BindingFlags.Instance | BindingFlags.NonPublic)
                            .Invoke(fields, new object[] { new MouseEventArgs(MouseButtons.Left, 2, row.X + 2, row.Y + 2, 0) });
                        hand.Stop();

                        HostControl host = Descendants(shell).OfType<HostControl>().Single();
                        Control control = host.DesignerHost.Container.Components.OfType<Control>()
                            .Single(c => c != host.DesignerHost.RootComponent && TypeDescriptor.GetProperties(c)["ACTField"] != null);
                        Assert.Equal(city.Properties["ACTField"], TypeDescriptor.GetProperties(control)["ACTField"].GetValue(control));
                        Assert.Equal("CONTACT", TypeDescriptor.GetProperties(control)["EntityName"].GetValue(control));
                        Assert.Empty(opened);
                        // The quick-properties panel shows the control's field in its field list.
                        QuickProperties quick = (QuickProperties)typeof(DesignerShell).GetField("PropertiesQuick1", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(shell);
                        Assert.Equal("City", ((ComboBox)typeof(QuickProperties).GetField("cboFields", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(quick)).SelectedItem);
                    }
                }
            }
            finally
            {
                hand.Stop();
                Directory.Delete(dir, true);
            }
        }

        private static IEnumerable<Control> Descendants(Control parent)
        {
            foreach (Control c in parent.Controls)
            {
                yield return c;
                foreach (Control d in Descendants(c))
                    yield return d;
            }
        }
    }
}
