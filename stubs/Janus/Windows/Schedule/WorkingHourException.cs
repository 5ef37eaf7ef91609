// Stands in for Janus.Windows.Schedule.WorkingHourException: a span of dates (a holiday) a schedule shades
// with its hour range's format style.
namespace Janus.Windows.Schedule
{
    public class WorkingHourException
    {
        public WorkingHourException() { }

        /// <summary>An exception for one whole day.</summary>
        public WorkingHourException(System.DateTime date)
        {
            DateRange = new DateRange(date.Date, date.Date.AddDays(1));
        }

        public string Key { get; set; }
        public DateRange DateRange { get; set; } = new DateRange(System.DateTime.Today, System.DateTime.Today);
        public ScheduleHourRange HourRange { get; } = new ScheduleHourRange();
    }
}
