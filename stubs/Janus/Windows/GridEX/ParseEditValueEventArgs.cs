// Stands in for Janus.Windows.GridEX.ParseEditValueEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class ParseEditValueEventArgs : System.EventArgs
    {
    }
}
