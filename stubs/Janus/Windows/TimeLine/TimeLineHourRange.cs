// Stands in for Janus.Windows.TimeLine.TimeLineHourRange: days of the week (and hours) a time line shades with
// its format style.
namespace Janus.Windows.TimeLine
{
    public class TimeLineHourRange
    {
        public DayOfWeek DayOfWeek { get; set; }
        public System.TimeSpan StartTime { get; set; }
        public System.TimeSpan EndTime { get; set; } = System.TimeSpan.FromHours(24);
        public TimeLineFormatStyle FormatStyle { get; } = new TimeLineFormatStyle();
    }
}
