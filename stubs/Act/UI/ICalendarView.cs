// Stand-in for Act.UI.ICalendarView: the calendar view.
namespace Act.UI
{
    public interface ICalendarView
    {
        CalendarViewMode ViewMode { get; }
    }
}
