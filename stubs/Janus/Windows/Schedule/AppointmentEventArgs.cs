// Stands in for Janus.Windows.Schedule.AppointmentEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class AppointmentEventArgs : System.EventArgs
    {

        public AppointmentEventArgs() { }

        public AppointmentEventArgs(ScheduleAppointment appointment) { Appointment = appointment; }

        public ScheduleAppointment Appointment { get; set; }
    }
}
