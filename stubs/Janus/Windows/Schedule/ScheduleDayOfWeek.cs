// Stands in for Janus.Windows.Schedule.ScheduleDayOfWeek (outside code that can't be had): days of the week as
// flags, combined with Or (a work week, the days a weekly activity recurs on).
namespace Janus.Windows.Schedule
{
    [System.Flags]
    public enum ScheduleDayOfWeek
    {
        None = 0,
        Sunday = 1,
        Monday = 2,
        Tuesday = 4,
        Wednesday = 8,
        Thursday = 16,
        Friday = 32,
        Saturday = 64
    }
}
