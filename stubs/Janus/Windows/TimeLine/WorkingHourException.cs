// Stands in for Janus.Windows.TimeLine.WorkingHourException: a span of dates (a holiday) a time line shades
// with its hour range's format style.
namespace Janus.Windows.TimeLine
{
    public class WorkingHourException
    {
        public DateRange DateRange { get; set; } = new DateRange();
        public TimeLineHourRange HourRange { get; } = new TimeLineHourRange();
    }
}
