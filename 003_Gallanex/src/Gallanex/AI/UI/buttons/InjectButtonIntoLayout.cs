/*
 * Adds a button to the host's current layout file: loads its XML, finds the object named
 * PanelDetail, appends an Object element carrying position, size and text properties, saves the
 * file over itself and calls a reload step. Exceptions are shown in a message box instead of
 * propagating.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Act.UI.LayoutDesigner;

namespace Gallanex.AI.UI.buttons
{
    internal class InjectButtonIntoLayout
    {
        public void InjectImpactButtonIntoLayout(Act.UI.ActApplication hostApplication, int left, int top, int width, int height, string text)
        {
            try
            {
                string layoutFile = hostApplication.UILayoutDesignerManager.GetCurrentLayout(LayoutType.Lay).fileName;
                // A missing file ends the call silently, with no message.
                if (!File.Exists(layoutFile)) return;

                XDocument doc = XDocument.Load(layoutFile);

                // Name matching ignores case, elements without a name attribute count as
                // non-matching, and the first match in document order wins.
                XElement panel = doc.Descendants("Object")
                    .FirstOrDefault(x => ((string)x.Attribute("name"))?.Equals("PanelDetail", StringComparison.OrdinalIgnoreCase) ?? false);
                if (panel == null)
                    throw new Exception("PanelDetail container not found in layout.");

                // The GUID in N format (32 hex digits, no hyphens) keeps names unique across
                // repeated calls.
                string name = "ImpactButton_" + Guid.NewGuid().ToString("N");
                XElement newButton = new XElement("Object",
                    new XAttribute("type", "CustomAIControls.ButtonAI"),
                    new XAttribute("name", name),
                    new XElement("Property", new XAttribute("name", "Left"), new XAttribute("value", left)),
                    new XElement("Property", new XAttribute("name", "Top"), new XAttribute("value", top)),
                    new XElement("Property", new XAttribute("name", "Width"), new XAttribute("value", width)),
                    new XElement("Property", new XAttribute("name", "Height"), new XAttribute("value", height)),
                    new XElement("Property", new XAttribute("name", "Text"), new XAttribute("value", text))
                );

                panel.Add(newButton);

                doc.Save(layoutFile);

                // Reached only after a successful save.
                ReloadActLayout(hostApplication);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impact AI Studio Layout Injection");
            }
        }

        private void ReloadActLayout(Act.UI.ActApplication app)
        {
        }
    }
}
