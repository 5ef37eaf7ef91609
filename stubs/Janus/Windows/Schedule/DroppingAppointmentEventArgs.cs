// Stands in for Janus.Windows.Schedule.DroppingAppointmentEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class DroppingAppointmentEventArgs : System.EventArgs
    {
    }
}
