// Part of the DevExpress gauge stand-in (no DevExpress type): the plain OK/Cancel window the gauge dialogs show, naming
// what they are about.
namespace DevExpress.XtraGauges.Core
{
    internal static class GaugeDialog
    {
        internal static System.Windows.Forms.DialogResult Show(string title, string text)
        {
            using (var form = new System.Windows.Forms.Form { Text = title, StartPosition = System.Windows.Forms.FormStartPosition.CenterParent, Size = new System.Drawing.Size(320, 160) })
            {
                var label = new System.Windows.Forms.Label { Text = text, Dock = System.Windows.Forms.DockStyle.Fill };
                var ok = new System.Windows.Forms.Button { Text = "OK", DialogResult = System.Windows.Forms.DialogResult.OK, Dock = System.Windows.Forms.DockStyle.Bottom };
                var cancel = new System.Windows.Forms.Button { Text = "Cancel", DialogResult = System.Windows.Forms.DialogResult.Cancel, Dock = System.Windows.Forms.DockStyle.Bottom };
                form.Controls.Add(label);
                form.Controls.Add(ok);
                form.Controls.Add(cancel);
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog();
            }
        }
    }
}
