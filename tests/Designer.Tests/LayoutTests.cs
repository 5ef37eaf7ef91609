using System;
using System.ComponentModel.Design;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Gallanex.UI.Designer;
using Gallanex.UI.Designer.Host;
using Gallanex.UI.Designer.Loader;
using Xunit;

// The designer tests drive WinForms windows, which must not run on two threads at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Designer.Tests
{
    /// <summary>A record form's layout: designed on the designer's surface, saved to its layout file, then
    /// reopened in the designer and applied to the live form by FormLayoutSync (as the record forms do).</summary>
    public class LayoutTests
    {
        [Fact]
        public void LayoutSavedFromTheSurfaceReopensAndAppliesToALiveForm()
        {
            string dir = Path.Combine(Path.GetTempPath(), "designer-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            string file = Path.Combine(dir, "Contact.dly");
            try
            {
                HostSurfaceManager manager = new HostSurfaceManager();
                HostControl host = manager.GetNewHost(typeof(Form), LoaderType.BasicDesignerLoader, file, null, null, null, null);
                IDesignerHost designer = host.DesignerHost;
                TextBox city = (TextBox)designer.CreateComponent(typeof(TextBox), "txtCity");
                city.Text = "Springfield";
                city.Location = new Point(40, 25);
                ((Control)designer.RootComponent).Controls.Add(city);
                Assert.True(((BasicHostLoader)host.HostSurface.Loader).Save(false));

                HostControl reopened = manager.GetNewHost(file, null, null, null);
                TextBox designed = (TextBox)reopened.DesignerHost.Container.Components["txtCity"];
                Assert.Equal("Springfield", designed.Text);
                Assert.Equal(new Point(40, 25), designed.Location);

                using (Form form = new Form())
                {
                    new FormLayoutSync(form, file, true);
                    Control live = form.Controls.Find("txtCity", true).Single();
                    Assert.IsType<TextBox>(live);
                    Assert.Equal("Springfield", live.Text);
                    Assert.Equal(new Point(40, 25), live.Location);
                }
                // The designer's views are torn down here, on the thread that made them, not by the finalizer.
                reopened.Dispose();
                host.Dispose();
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }

        /// <summary>A decimal property stored as zero in the layout (as the loader writes it: "0") is set on the live form's control.</summary>
        [Fact]
        public void ADecimalPropertyStoredAsZeroAppliesToALiveForm()
        {
            string dir = Path.Combine(Path.GetTempPath(), "designer-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            string file = Path.Combine(dir, "Contact.dly");
            try
            {
                File.WriteAllText(file,
                    "<Object type=\"" + typeof(Form).AssemblyQualifiedName + "\" name=\"Form1\" children=\"Controls\">" +
                    "<Object type=\"" + typeof(NumericUpDown).AssemblyQualifiedName + "\" name=\"nudQuantity\" children=\"Controls\">" +
                    "<Property name=\"Maximum\">0</Property>" +
                    "</Object></Object>");

                using (Form form = new Form())
                {
                    new FormLayoutSync(form, file, true);
                    NumericUpDown live = (NumericUpDown)form.Controls.Find("nudQuantity", true).Single();
                    Assert.Equal(0m, live.Maximum);
                }
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }
    }
}
