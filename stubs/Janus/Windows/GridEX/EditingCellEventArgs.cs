// Stands in for Janus.Windows.GridEX.EditingCellEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class EditingCellEventArgs : System.EventArgs
    {
    }
}
