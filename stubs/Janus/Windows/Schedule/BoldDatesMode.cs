// Stands in for Janus.Windows.Schedule.BoldDatesMode (outside code that can't be had): which dates of a calendar show bold.
namespace Janus.Windows.Schedule
{
    public enum BoldDatesMode
    {
        None,
        BoldedDates
    }
}
