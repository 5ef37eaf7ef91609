// Stands in for Janus.Windows.EditControls.UIColorPicker (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIColorPicker : System.Windows.Forms.UserControl
    {
    }
}
