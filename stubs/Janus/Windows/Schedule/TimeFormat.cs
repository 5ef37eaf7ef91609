// Stands in for Janus.Windows.Schedule.TimeFormat (outside code that can't be had): how the time scale writes the hours.
namespace Janus.Windows.Schedule
{
    public enum TimeFormat
    {
        Hours12,
        Hours24,
        Time12Hour,
        TwelveHours,
        TwentyFourHours,
        Hour24,
        PrefixZeros
    }
}
