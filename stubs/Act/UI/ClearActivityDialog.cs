// Part of the ACT! stand-in (no ACT! type of this name): the "clear activity" dialog ActApplication.GetDialog
// hands out as IClearActivityDialog. It shows the activity; OK clears it (and saves it), Cancel leaves it.
namespace Act.UI
{
    internal class ClearActivityDialog : System.Windows.Forms.Form, IClearActivityDialog
    {
        private readonly System.Windows.Forms.Label what = new System.Windows.Forms.Label();
        private readonly System.Windows.Forms.Button ok = new System.Windows.Forms.Button();
        private readonly System.Windows.Forms.Button cancel = new System.Windows.Forms.Button();

        public Act.Framework.Activities.Activity Activity { get; set; }
        public Act.Framework.CalendarDelegates.CalendarDelegateGrantor GrantorContext { get; set; }

        internal ClearActivityDialog()
        {
            Text = "Clear Activity";
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            ClientSize = new System.Drawing.Size(360, 110);
            what.SetBounds(12, 12, 336, 50);
            ok.Text = "OK"; ok.SetBounds(192, 72, 75, 25); ok.DialogResult = System.Windows.Forms.DialogResult.OK;
            cancel.Text = "Cancel"; cancel.SetBounds(273, 72, 75, 25); cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            Controls.AddRange(new System.Windows.Forms.Control[] { what, ok, cancel });
            AcceptButton = ok; CancelButton = cancel;
        }

        protected override void OnShown(System.EventArgs e)
        {
            base.OnShown(e);
            what.Text = Activity == null ? "" : "Clear \"" + Activity.Regarding + "\" (" + Activity.TypeName + ", " + Activity.StartTime + ")?";
        }

        /// <summary>Shows the dialog; on OK the activity is saved cleared.</summary>
        public new System.Windows.Forms.DialogResult ShowDialog(System.Windows.Forms.IWin32Window owner)
        {
            System.Windows.Forms.DialogResult result = base.ShowDialog(owner);
            if (result == System.Windows.Forms.DialogResult.OK && Activity != null)
            {
                Activity.IsCleared = true;
                Activity.Update();
            }
            return result;
        }
    }
}
