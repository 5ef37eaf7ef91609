// Stand-in for Act.UI.LoginStatus.LoginStatusForm: the window ACT! shows while it logs on to a
// database; a progress bar and its label.
namespace Act.UI.LoginStatus
{
    public class LoginStatusForm : System.Windows.Forms.Form
    {
        public LoginStatusForm()
        {
            Text = "Logging on";
            Controls.Add(new System.Windows.Forms.ProgressBar { Name = "OverallProgressBar", Location = new System.Drawing.Point(30, 60), Width = 300 });
            Controls.Add(new System.Windows.Forms.Label { Name = "overallProgressLabel", Location = new System.Drawing.Point(30, 90), AutoSize = true });
        }
    }
}
