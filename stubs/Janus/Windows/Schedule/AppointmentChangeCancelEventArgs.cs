// Stands in for Janus.Windows.Schedule.AppointmentChangeCancelEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class AppointmentChangeCancelEventArgs : System.EventArgs
    {

        public AppointmentChangeCancelEventArgs() { }

        public AppointmentChangeCancelEventArgs(ScheduleAppointment appointment, string propertyChanged) { Appointment = appointment; PropertyChanged = propertyChanged; }

        public ScheduleAppointment Appointment { get; set; }

        /// <summary>The name of the property about to change (StartTime, EndTime ...).</summary>
        public string PropertyChanged { get; set; }

        public bool Cancel { get; set; }

        /// <summary>The value the changed property is about to take.</summary>
        public object ProposedValue { get; set; }
    }
}
