// Stands in for Janus.Windows.EditControls.UIColorPicker (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIColorPicker : System.Windows.Forms.UserControl
    {
        /// <summary>Raised when the user asks for more colours than the picker shows.</summary>
        public event System.EventHandler MoreColorsButtonClick;

        protected virtual void OnMoreColorsButtonClick(System.EventArgs e)
        {
            if (MoreColorsButtonClick != null) MoreColorsButtonClick(this, e);
        }

        public System.Drawing.Color SelectedColor { get; set; }
    }
}
