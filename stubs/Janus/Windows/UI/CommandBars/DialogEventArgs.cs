// Stands in for Janus.Windows.UI.CommandBars.DialogEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class DialogEventArgs : System.EventArgs
    {
    }
}
