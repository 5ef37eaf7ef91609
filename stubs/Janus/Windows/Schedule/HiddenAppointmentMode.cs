// Stands in for Janus.Windows.Schedule.HiddenAppointmentMode: how appointments outside the visible hours are shown.
namespace Janus.Windows.Schedule
{
    public enum HiddenAppointmentMode { Show, Hide, Collapse }
}
