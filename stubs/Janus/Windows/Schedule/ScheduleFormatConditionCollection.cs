// Stands in for Janus.Windows.Schedule.ScheduleFormatConditionCollection (outside code that can't be had):
// the format conditions of a schedule, in order.
namespace Janus.Windows.Schedule
{
    public class ScheduleFormatConditionCollection : System.Collections.Generic.List<ScheduleFormatCondition>
    {
    }
}
