// Stand-in for Act.UI.DeleteConfirmationDialogRecurring: ACT!'s question before a recurring activity is deleted,
// this occurrence or all of them (AllOccurrences); OK or Cancel.
namespace Act.UI
{
    public class DeleteConfirmationDialogRecurring : System.Windows.Forms.Form
    {
        private readonly System.Windows.Forms.RadioButton thisOne = new System.Windows.Forms.RadioButton();
        private readonly System.Windows.Forms.RadioButton all = new System.Windows.Forms.RadioButton();

        public DeleteConfirmationDialogRecurring()
        {
            Text = "Delete Recurring Activity";
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            ClientSize = new System.Drawing.Size(320, 120);
            thisOne.Text = "Delete this occurrence"; thisOne.SetBounds(12, 12, 296, 22); thisOne.Checked = true;
            all.Text = "Delete all occurrences"; all.SetBounds(12, 40, 296, 22);
            System.Windows.Forms.Button ok = new System.Windows.Forms.Button { Text = "OK", DialogResult = System.Windows.Forms.DialogResult.OK };
            System.Windows.Forms.Button cancel = new System.Windows.Forms.Button { Text = "Cancel", DialogResult = System.Windows.Forms.DialogResult.Cancel };
            ok.SetBounds(152, 84, 75, 25); cancel.SetBounds(233, 84, 75, 25);
            Controls.AddRange(new System.Windows.Forms.Control[] { thisOne, all, ok, cancel });
            AcceptButton = ok; CancelButton = cancel;
        }

        /// <summary>True when every occurrence is to be deleted.</summary>
        public bool AllOccurrences { get { return all.Checked; } set { all.Checked = value; thisOne.Checked = !value; } }
    }
}
