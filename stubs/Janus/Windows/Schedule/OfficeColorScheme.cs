// Stands in for Janus.Windows.Schedule.OfficeColorScheme (outside code that can't be had): the Office colours of the schedule.
namespace Janus.Windows.Schedule
{
    public enum OfficeColorScheme
    {
        Custom, OfficeCustom }
}
