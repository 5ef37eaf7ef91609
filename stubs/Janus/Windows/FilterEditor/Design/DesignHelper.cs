// Stands in for the design-time helper of the Janus FilterEditor: the built-in texts dialog.
using System.Windows.Forms;

namespace Janus.Windows.FilterEditor.Design
{
    public static class DesignHelper
    {
        /// <summary>Edits BuiltInTextsData in a text box; OK keeps the edit.</summary>
        public static DialogResult CustomizeBuiltInTexts(FilterEditor editor)
        {
            using (Form form = new Form())
            {
                form.Text = "Built-in texts";
                TextBox text = new TextBox();
                text.Multiline = true;
                text.Dock = DockStyle.Fill;
                text.Text = editor.BuiltInTextsData;
                Button ok = new Button();
                ok.Text = "OK";
                ok.Dock = DockStyle.Bottom;
                ok.DialogResult = DialogResult.OK;
                form.Controls.Add(text);
                form.Controls.Add(ok);
                DialogResult result = form.ShowDialog();
                if (result == DialogResult.OK)
                    editor.BuiltInTextsData = text.Text;
                return result;
            }
        }
    }
}
