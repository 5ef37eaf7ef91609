// Stands in for the Janus ButtonBar "Auto Format" dialog: the bar's properties with OK / Cancel.
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.ButtonBar.Design
{
    public class AutoFormatDialog
    {
        public ButtonBar ButtonBar { get; set; }

        public DialogResult DialogResult { get; private set; }

        public void ShowDialog()
        {
            DialogResult = PropertiesDialog.Show("Auto Format", ButtonBar);
        }

        /// <summary>The designer disposes the dialog after use; the stand-in's form is already disposed when it closes.</summary>
        public void Dispose()
        {
        }
    }
}
