// Stands in for Janus.Windows.Schedule.ScheduleFilterCondition (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class ScheduleFilterCondition
    {
    }
}
