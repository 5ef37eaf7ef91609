// Stand-in for Act.UI.CalendarViewMode: the span the calendar shows.
namespace Act.UI
{
    public enum CalendarViewMode
    {
        Day, Week, WorkWeek, Month,
        // The names other SDK versions give the same spans.
        Daily = Day, Weekly = Week, Monthly = Month, DayView = Day, WeekView = Week, MonthView = Month
    }
}
