// Stands in for Janus.Windows.TimeLine.TimeLineInterval (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public enum TimeLineInterval
    {
        Day,
        Days,
        Decades,
        HalfHour,
        Hour,
        Hours,
        Minute,
        Minutes,
        Month,
        Months,
        Quarter,
        Quarters,
        Second,
        Seconds,
        Semester,
        Week,
        Weeks,
        Year,
        Years
    }
}
