// Stands in for Janus.Windows.GridEX.EditControls.CheckedComboBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.EditControls
{
    public class CheckedComboBox
    {
    }
}
