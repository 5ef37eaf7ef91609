// Stands in for Janus.Windows.Schedule.ScheduleAreaType: an area of the schedule a handler draws.
namespace Janus.Windows.Schedule
{
    public enum ScheduleAreaType { TopWhiteArea }
}
