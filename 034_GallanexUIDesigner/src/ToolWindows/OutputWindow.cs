using System.Windows.Forms;

namespace Gallanex.UI.Designer.ToolWindows
{
    /// <summary>The designer's output pane: a read-only text box the shell writes its messages to.</summary>
    public class OutputWindow : UserControl
    {
        private readonly RichTextBox _richTextBox;

        public OutputWindow()
        {
            _richTextBox = new RichTextBox();
            _richTextBox.Dock = DockStyle.Fill;
            _richTextBox.ReadOnly = true;
            Controls.Add(_richTextBox);
        }

        public RichTextBox RichTextBox
        {
            get { return _richTextBox; }
        }
    }
}
