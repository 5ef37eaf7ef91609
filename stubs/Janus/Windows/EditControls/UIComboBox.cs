// Stands in for Janus.Windows.EditControls.UIComboBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIComboBox : System.Windows.Forms.ComboBox
    {
    }
}
