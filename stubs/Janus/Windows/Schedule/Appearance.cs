// Stands in for Janus.Windows.Schedule.Appearance (outside code that can't be had): the look of the schedule's headers.
namespace Janus.Windows.Schedule
{
    public enum Appearance
    {
        Flat,
        Office2003,
        Default
    }
}
