// Stands in for Janus.Windows.GridEX.EditControls.ValueListUpDown (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.EditControls
{
    public class ValueListUpDown : System.Windows.Forms.DomainUpDown
    {
    }
}
