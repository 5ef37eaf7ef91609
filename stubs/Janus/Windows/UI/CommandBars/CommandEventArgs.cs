// Stands in for Janus.Windows.UI.CommandBars.CommandEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class CommandEventArgs : System.EventArgs
    {
    }
}
