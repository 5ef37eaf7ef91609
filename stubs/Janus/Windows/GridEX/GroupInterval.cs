// Stands in for Janus.Windows.GridEX.GroupInterval (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public enum GroupInterval
    {
        Day,
        DayOfWeek,
        Default,
        DistinctValues,
        FirstDayOfWeek,
        FirstHalfOfYear,
        LastDayOfWeek,
        Month,
        MonthAndYear,
        Quarter,
        Text,
        Year,
        Value,
        None
    }
}
