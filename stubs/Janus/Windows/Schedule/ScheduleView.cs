// Stands in for Janus.Windows.Schedule.ScheduleView (outside code that can't be had): the view a
// schedule shows.
namespace Janus.Windows.Schedule
{
    public enum ScheduleView
    {
        Day,
        WorkWeek,
        Week,
        Month,
        MonthView = Month,
        DayView = Day,
        WeekView = Week,
        WorkWeekView = WorkWeek,
        MonthCalendar,
        Options
    }
}
