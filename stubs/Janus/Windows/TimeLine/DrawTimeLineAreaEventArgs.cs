// Stands in for Janus.Windows.TimeLine.DrawTimeLineAreaEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class DrawTimeLineAreaEventArgs : System.EventArgs
    {
    }
}
