// Stands in for Janus.Windows.GridEX.CurrentCellChangingEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class CurrentCellChangingEventArgs : System.EventArgs
    {
    }
}
