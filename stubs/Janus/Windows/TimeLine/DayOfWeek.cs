// Stands in for Janus.Windows.TimeLine.DayOfWeek (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public enum DayOfWeek
    {
        Friday,
        Monday,
        None,
        Saturday,
        Sunday,
        Thursday,
        Tuesday,
        Wednesday
    }
}
