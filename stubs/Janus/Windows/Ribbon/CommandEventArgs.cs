// Stands in for Janus.Windows.Ribbon.CommandEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class CommandEventArgs : System.EventArgs
    {
    }
}
