// Stands in for Janus.Windows.Schedule.HitTest (outside code that can't be had): the area of the schedule at a point.
namespace Janus.Windows.Schedule
{
    public enum HitTest
    {
        BeyondDaysOnView,
        Appointment,
        Days
    }
}
