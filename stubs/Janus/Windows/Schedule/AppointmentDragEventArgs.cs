// Stands in for Janus.Windows.Schedule.AppointmentDragEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class AppointmentDragEventArgs : System.EventArgs
    {
    }
}
