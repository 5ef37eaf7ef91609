// Stands in for Janus.Windows.Schedule.OfficeScrollBarStyle (outside code that can't be had): the style of the schedule's scroll bars.
namespace Janus.Windows.Schedule
{
    public enum OfficeScrollBarStyle
    {
        System,
        WhidbeyStyle
    }
}
