// Stands in for Janus.Windows.Schedule.ScheduleVisualStyleAreas: the visual style of single areas of a schedule.
namespace Janus.Windows.Schedule
{
    public class ScheduleVisualStyleAreas
    {
        public VisualStyle AllDayAreaStyle { get; set; }
    }
}
