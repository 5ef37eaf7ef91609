// Stands in for Janus.Windows.Schedule.HideSelection (outside code that can't be had): how selected appointments look while the schedule has no focus.
namespace Janus.Windows.Schedule
{
    public enum HideSelection
    {
        Never,
        HideOutOfFocus,
        HideUnfocusedSelection,
        InactiveControl,
        NoGroupAppointments,
        EmptyAreas
    }
}
