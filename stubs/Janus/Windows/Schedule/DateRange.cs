// Stands in for Janus.Windows.Schedule.DateRange (outside code that can't be had): the days from one date to another.
namespace Janus.Windows.Schedule
{
    public class DateRange
    {
        public DateRange(System.DateTime start, System.DateTime end)
        {
            Start = start;
            End = end;
        }

        public System.DateTime Start { get; set; }
        public System.DateTime End { get; set; }
    }
}
