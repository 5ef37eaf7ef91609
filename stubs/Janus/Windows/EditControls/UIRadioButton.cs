// Stands in for Janus.Windows.EditControls.UIRadioButton (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIRadioButton : System.Windows.Forms.RadioButton
    {
        /// <summary>The vertical alignment of the text, kept as set.</summary>
        public TextAlignment TextVerticalAlignment { get; set; }
    }
}
