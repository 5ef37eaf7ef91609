// Stands in for Janus.Windows.Schedule.AppointmentChange (outside code that can't be had): what a change to an appointment altered.
namespace Janus.Windows.Schedule
{
    public enum AppointmentChange
    {
        Start,
        End,
        StartAndEnd,
        Owner,
        IsSelected,
        ReminderTimeSpan
    }
}
