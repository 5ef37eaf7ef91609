// Stands in for Janus.Windows.Schedule.ScheduleLayout: a saved schedule layout.
namespace Janus.Windows.Schedule
{
    public class ScheduleLayout
    {
    }
}
