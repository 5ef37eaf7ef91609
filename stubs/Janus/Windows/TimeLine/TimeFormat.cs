// Stands in for Janus.Windows.TimeLine.TimeFormat (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public enum TimeFormat
    {
        AmPm,
        Hour24,
        Hours12,
        Hours24,
        PrefixZeros,
        Time12Hour,
        TwelveHours,
        TwentyFourHours
    }
}
