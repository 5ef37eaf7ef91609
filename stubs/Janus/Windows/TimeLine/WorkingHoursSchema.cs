// Stands in for Janus.Windows.TimeLine.WorkingHoursSchema: the shaded hour ranges of a time line's week and
// the dates that are exceptions to it.
namespace Janus.Windows.TimeLine
{
    public class WorkingHoursSchema
    {
        public System.Collections.Generic.List<TimeLineHourRange> WorkingHoursRange { get; } = new System.Collections.Generic.List<TimeLineHourRange>();
        public System.Collections.Generic.List<WorkingHourException> Exceptions { get; } = new System.Collections.Generic.List<WorkingHourException>();
    }
}
