// Stands in for Janus.Windows.Schedule.TimeHintOnAppointments (outside code that can't be had): when appointments show their times.
namespace Janus.Windows.Schedule
{
    public enum TimeHintOnAppointments
    {
        Never,
        DoNotShow,
        Start,
        Normal
    }
}
