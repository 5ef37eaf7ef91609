// Stands in for Janus.Windows.EditControls.UICheckBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UICheckBox : System.Windows.Forms.CheckBox
    {
    }
}
