// Stands in for Janus.Windows.Schedule.HourEvenOdd: which hour rows the day view shades.
namespace Janus.Windows.Schedule
{
    public enum HourEvenOdd { Even, Odd, TwoColors }
}
