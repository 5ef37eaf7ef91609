// Stands in for Janus.Windows.Schedule.CalendarDayOfWeek (outside code that can't be had): the first day of the week the schedule shows.
namespace Janus.Windows.Schedule
{
    public enum CalendarDayOfWeek
    {
        Default,
        LocaleDefault,
        None,
        Sunday,
        Monday,
        Tuesday,
        Wednesday,
        Thursday,
        Friday,
        Saturday
    }
}
