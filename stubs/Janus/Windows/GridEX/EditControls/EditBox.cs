// Stands in for Janus.Windows.GridEX.EditControls.EditBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.EditControls
{
    public class EditBox : System.Windows.Forms.TextBox
    {
        /// <summary>Aligns the text as the grid's TextAlignment names it (Near = left).</summary>
        public TextAlignment TextAlignment
        {
            get { return TextAlign == System.Windows.Forms.HorizontalAlignment.Right ? TextAlignment.Far : TextAlign == System.Windows.Forms.HorizontalAlignment.Center ? TextAlignment.Center : TextAlignment.Near; }
            set { TextAlign = value == TextAlignment.Far ? System.Windows.Forms.HorizontalAlignment.Right : value == TextAlignment.Center ? System.Windows.Forms.HorizontalAlignment.Center : System.Windows.Forms.HorizontalAlignment.Left; }
        }
    }
}
