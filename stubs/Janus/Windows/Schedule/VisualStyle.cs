// Stands in for Janus.Windows.Schedule.VisualStyle (outside code that can't be had): the look of the schedule.
namespace Janus.Windows.Schedule
{
    public enum VisualStyle
    {
        Standard,
        Simple,
        Office2003,
        Office2007,
        General
    }
}
