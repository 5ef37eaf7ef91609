// Stands in for Janus.Windows.Schedule.TriState (outside code that can't be had): a setting that is on, off or taken from the control.
namespace Janus.Windows.Schedule
{
    public enum TriState
    {
        Default,
        True,
        False
    }
}
