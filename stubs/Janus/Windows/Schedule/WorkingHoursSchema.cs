// Stands in for Janus.Windows.Schedule.WorkingHoursSchema: the shaded hour ranges of a schedule's (or an
// owner's) week and the dates that are exceptions to it.
namespace Janus.Windows.Schedule
{
    public class WorkingHoursSchema
    {
        public System.Collections.Generic.List<ScheduleHourRange> WorkingHoursRange { get; } = new System.Collections.Generic.List<ScheduleHourRange>();
        public System.Collections.Generic.List<WorkingHourException> Exceptions { get; } = new System.Collections.Generic.List<WorkingHourException>();
    }
}
