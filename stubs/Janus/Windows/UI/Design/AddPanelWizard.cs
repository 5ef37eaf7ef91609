// Stands in for the Janus "Add Panel Wizard": a new panel edited in a property dialog; OK adds it to the manager.
using System.Windows.Forms;
using Janus.Windows.Common.Design;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{

    public class AddPanelWizard
    {
        public UIPanelBase CreatePanel(UIPanelManager manager)
        {
            UIPanel panel = new UIPanel();
            panel.Name = "uiPanel" + manager.Panels.Count;
            panel.Text = "New Panel";
            if (PropertiesDialog.Show("Add Panel Wizard", panel) != DialogResult.OK)
            {
                panel.Dispose();
                return null;
            }
            manager.Panels.Add(panel);
            return panel;
        }
    }
}
