using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Gallanex.UI.Designer.Components;

namespace Gallanex.UI.Designer
{
    /// <summary>
    /// The designer's About box (no folder holds it; DesignerShell's Help/About opens it): the designer's
    /// description, company and version (from its assembly, through AssemblyInfo) and the folder of its
    /// preferences.
    /// </summary>
    public class frmAbout : Form
    {
        private readonly Label lblInfo = new Label();
        private readonly Button btnOK = new Button();

        public frmAbout(PreferencesDataSet preferences)
        {
            AssemblyInfo info = new AssemblyInfo();
            Text = "About " + info.Description;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = false;
            MinimizeBox = false;
            ClientSize = new Size(380, 150);

            lblInfo.SetBounds(12, 12, 356, 90);
            lblInfo.Text = info.Description + Environment.NewLine +
                           info.Company + Environment.NewLine +
                           "Version " + Assembly.GetExecutingAssembly().GetName().Version + Environment.NewLine +
                           (preferences == null ? string.Empty : "Preferences: " + preferences.AppDataFolder);
            btnOK.SetBounds(293, 113, 75, 25);
            btnOK.Text = "OK";
            btnOK.DialogResult = DialogResult.OK;
            AcceptButton = btnOK;
            CancelButton = btnOK;
            Controls.AddRange(new Control[] { lblInfo, btnOK });
        }
    }
}
