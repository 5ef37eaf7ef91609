// Stands in for Janus.Windows.Schedule.AppointmentDragEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class AppointmentDragEventArgs : System.EventArgs
    {

        public AppointmentDragEventArgs() { }

        public AppointmentDragEventArgs(ScheduleAppointment appointment) { Appointment = appointment; }

        public ScheduleAppointment Appointment { get; set; }

        /// <summary>Set by a handler to keep the appointment from being dragged.</summary>
        public bool Cancel { get; set; }
    }
}
