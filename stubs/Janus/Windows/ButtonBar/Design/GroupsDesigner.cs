// Stands in for the Janus ButtonBar "ButtonBar Designer" dialog: the bar's properties with OK / Cancel.
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.ButtonBar.Design
{
    public class GroupsDesigner
    {
        public ButtonBar ButtonBar { get; set; }

        public DialogResult DialogResult { get; private set; }

        public void ShowDialog()
        {
            DialogResult = PropertiesDialog.Show("ButtonBar Designer", ButtonBar);
        }

        /// <summary>The designer disposes the dialog after use; the stand-in's form is already disposed when it closes.</summary>
        public void Dispose()
        {
        }
    }
}
