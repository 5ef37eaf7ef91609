// Stand-in for Act.UI.Print.QuickPrintOptions: the host's print dialog (File > Print); OK "prints" the
// current view (no printer here: it closes with OK).
using System.Windows.Forms;

namespace Act.UI.Print
{
    public class QuickPrintOptions : Form
    {
        internal QuickPrintOptions(string viewName)
        {
            Text = "Quick Print Options";
            ClientSize = new System.Drawing.Size(300, 110);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Controls.Add(new Label { Text = "Print " + viewName, Left = 12, Top = 12, Width = 270 });
            Button ok = new Button { Name = "btnOK", Text = "OK", Left = 120, Top = 70, DialogResult = DialogResult.OK };
            Button cancel = new Button { Name = "btnCancel", Text = "Cancel", Left = 205, Top = 70, DialogResult = DialogResult.Cancel };
            Controls.Add(ok); Controls.Add(cancel);
            AcceptButton = ok; CancelButton = cancel;
        }
    }
}
