// Stands in for the Janus designer dialogs (GridEX Designer, Ribbon Designer, ...): a modal form
// with a property grid on the edited component and OK / Cancel buttons.
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Common.Design
{
    public static class PropertiesDialog
    {
        public static DialogResult Show(string caption, object component)
        {
            using (Form form = new Form())
            {
                form.Text = caption;
                form.Size = new Size(420, 520);
                form.StartPosition = FormStartPosition.CenterScreen;
                PropertyGrid grid = new PropertyGrid();
                grid.Dock = DockStyle.Fill;
                grid.SelectedObject = component;
                FlowLayoutPanel buttons = new FlowLayoutPanel();
                buttons.Dock = DockStyle.Bottom;
                buttons.FlowDirection = FlowDirection.RightToLeft;
                buttons.Height = 36;
                Button cancel = new Button();
                cancel.Text = "Cancel";
                cancel.DialogResult = DialogResult.Cancel;
                Button ok = new Button();
                ok.Text = "OK";
                ok.DialogResult = DialogResult.OK;
                buttons.Controls.Add(cancel);
                buttons.Controls.Add(ok);
                form.Controls.Add(grid);
                form.Controls.Add(buttons);
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog();
            }
        }

        /// <summary>The About verb: names the control type and the stand-in assembly version.</summary>
        public static void ShowAbout(object component)
        {
            MessageBox.Show(component.GetType().Name + " " + typeof(PropertiesDialog).Assembly.GetName().Version,
                "About " + component.GetType().Name);
        }
    }
}
