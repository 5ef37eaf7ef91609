// Part of the ACT! stand-in (no ACT! type): the small dialog by which the UI managers ask for one record of a list
// (the group or company that contacts are added to).
using System.Windows.Forms;

namespace Act.UI
{
    internal static class UIChooser
    {
        /// <summary>The record chosen (null where the dialog is cancelled or the list is empty).</summary>
        internal static T Choose<T>(IWin32Window owner, string title, System.Collections.Generic.IList<T> records) where T : class
        {
            if (records == null || records.Count == 0) return null;
            using (Form f = new Form { Text = title, ClientSize = new System.Drawing.Size(300, 240), FormBorderStyle = FormBorderStyle.FixedDialog })
            {
                ListBox list = new ListBox { Name = "lstRecords", Left = 12, Top = 12, Width = 276, Height = 180 };
                foreach (T r in records) list.Items.Add(r);
                list.SelectedIndex = 0;
                Button ok = new Button { Name = "btnOK", Text = "OK", Left = 128, Top = 204, DialogResult = DialogResult.OK };
                Button cancel = new Button { Text = "Cancel", Left = 212, Top = 204, DialogResult = DialogResult.Cancel };
                f.Controls.AddRange(new Control[] { list, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                return f.ShowDialog(owner) == DialogResult.OK ? list.SelectedItem as T : null;
            }
        }
    }
}
