// Stands in for Janus.Windows.Ribbon.TextBoxCommand (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class TextBoxCommand : CommandBase
    {
        private readonly System.Windows.Forms.TextBox textBox = new System.Windows.Forms.TextBox();

        /// <summary>The text box the command shows on the ribbon; its Text is the command's value.</summary>
        public System.Windows.Forms.TextBox TextBox { get { return textBox; } }

        /// <summary>The width of the text box on the ribbon.</summary>
        public int ControlWidth { get { return textBox.Width; } set { textBox.Width = value; } }
    }
}
