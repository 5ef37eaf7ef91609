// Stands in for Janus.Windows.Schedule.BorderStyle (outside code that can't be had): the border of the schedule.
namespace Janus.Windows.Schedule
{
    public enum BorderStyle
    {
        None,
        SunkenThin
    }
}
