// Stands in for Janus.Windows.EditControls.UIColorButton (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIColorButton : System.Windows.Forms.Button
    {
        public event System.EventHandler SelectedColorChanged;
        public event System.EventHandler MoreColorsButtonClick;

    }
}
