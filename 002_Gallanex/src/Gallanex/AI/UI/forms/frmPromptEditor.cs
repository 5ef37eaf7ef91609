using System;
using System.Windows.Forms;

namespace Gallanex.AI.UI.forms
{
    /// <summary>
    /// The settings window's editor of one research prompt. No folder holds it: written from frmAbout, its
    /// caller, in its plainest working form: the prompt's mode, display text, full text and whether it is active.
    /// </summary>
    public class frmPromptEditor : Form
    {
        internal readonly ComboBox cboMode = new ComboBox();
        internal readonly TextBox txtPromptText = new TextBox();
        internal readonly TextBox txtFullText = new TextBox();
        internal readonly CheckBox chkIsActive = new CheckBox();
        internal readonly Button btnOK = new Button();
        internal readonly Button btnCancel = new Button();

        public frmPromptEditor()
        {
            Text = "Prompt";
            Width = 520; Height = 420;
            StartPosition = FormStartPosition.CenterParent;

            cboMode.Name = "cboMode"; cboMode.DropDownStyle = ComboBoxStyle.DropDownList; cboMode.Dock = DockStyle.Top;
            foreach (Enumerators.AiMode mode in Enum.GetValues(typeof(Enumerators.AiMode))) cboMode.Items.Add(mode);
            txtPromptText.Name = "txtPromptText"; txtPromptText.Dock = DockStyle.Top;
            chkIsActive.Name = "chkIsActive"; chkIsActive.Text = "Active"; chkIsActive.Dock = DockStyle.Top;
            txtFullText.Name = "txtFullText"; txtFullText.Multiline = true; txtFullText.ScrollBars = ScrollBars.Vertical;
            txtFullText.Dock = DockStyle.Fill;
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            btnCancel.Name = "btnCancel"; btnCancel.Text = "Cancel"; btnCancel.DialogResult = DialogResult.Cancel;
            btnOK.Name = "btnOK"; btnOK.Text = "OK"; btnOK.DialogResult = DialogResult.OK;
            buttons.Controls.Add(btnCancel);
            buttons.Controls.Add(btnOK);
            Controls.Add(txtFullText);
            Controls.Add(chkIsActive);
            Controls.Add(txtPromptText);
            Controls.Add(cboMode);
            Controls.Add(buttons);
            AcceptButton = btnOK; CancelButton = btnCancel;
        }

        public Enumerators.AiMode Mode
        {
            get { return cboMode.SelectedItem is Enumerators.AiMode m ? m : Enumerators.AiMode.Research; }
            set { cboMode.SelectedItem = value; }
        }

        public string PromptText { get { return txtPromptText.Text; } set { txtPromptText.Text = value; } }
        public string FullText { get { return txtFullText.Text; } set { txtFullText.Text = value; } }
        public bool IsActive { get { return chkIsActive.Checked; } set { chkIsActive.Checked = value; } }
    }
}
