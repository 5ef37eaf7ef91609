// Stands in for Janus.Windows.Schedule.DroppingAppointmentEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class DroppingAppointmentEventArgs : System.EventArgs
    {

        public DroppingAppointmentEventArgs() { }

        public DroppingAppointmentEventArgs(ScheduleAppointment appointment, System.DateTime proposedStartTime, System.DateTime proposedEndTime, object proposedOwner)
        {
            Appointment = appointment;
            ProposedStartTime = proposedStartTime;
            ProposedEndTime = proposedEndTime;
            ProposedOwner = proposedOwner;
        }

        public ScheduleAppointment Appointment { get; set; }
        public System.DateTime ProposedStartTime { get; set; }
        public System.DateTime ProposedEndTime { get; set; }
        public object ProposedOwner { get; set; }
        public bool Cancel { get; set; }
    }
}
