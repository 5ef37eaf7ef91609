// Stands in for Janus.Windows.Schedule.ScheduleHourRange: hours of some days of the week a schedule (or one
// owner's column) shades with its format styles, marked as working time or not.
namespace Janus.Windows.Schedule
{
    public class ScheduleHourRange
    {
        public System.TimeSpan StartTime { get; set; }
        public System.TimeSpan EndTime { get; set; } = System.TimeSpan.FromHours(24);
        public ScheduleDayOfWeek DayOfWeek { get; set; }
        public bool IsWorkingTime { get; set; }
        public ScheduleFormatStyle FormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle AlternatingFormatStyle { get; } = new ScheduleFormatStyle();
    }
}
