// Stands in for Janus.Windows.Schedule.VerticalScrollBar (outside code that can't be had): the schedule's vertical scroll bar.
namespace Janus.Windows.Schedule
{
    public enum VerticalScrollBar
    {
        Normal,
        System,
        Appointments
    }
}
