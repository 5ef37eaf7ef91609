// Stands in for Janus.Windows.TimeLine.DayOfWeek: days of the week as flags, so several combine (a work week,
// the week-end of a working-hour range).
namespace Janus.Windows.TimeLine
{
    [System.Flags]
    public enum DayOfWeek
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
