// Stands in for Janus.Windows.Schedule.ClockStyle (outside code that can't be had): how the time scale shows the hours.
namespace Janus.Windows.Schedule
{
    public enum ClockStyle
    {
        None,
        Flat,
        Alternated,
        TwelveHour,
        Analog,
        Clock
    }
}
