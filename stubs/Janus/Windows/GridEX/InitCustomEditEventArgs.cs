// Stands in for Janus.Windows.GridEX.InitCustomEditEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class InitCustomEditEventArgs : System.EventArgs
    {
    }
}
