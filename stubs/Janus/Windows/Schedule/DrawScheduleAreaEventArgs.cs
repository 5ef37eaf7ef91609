// Stands in for Janus.Windows.Schedule.DrawScheduleAreaEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class DrawScheduleAreaEventArgs : System.EventArgs
    {
    }
}
