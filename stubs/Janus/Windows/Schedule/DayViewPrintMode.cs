// Stands in for Janus.Windows.Schedule.DayViewPrintMode: how a printed day view lays out its days.
namespace Janus.Windows.Schedule
{
    public enum DayViewPrintMode { Day, Month }
}
