// Stands in for Janus.Windows.TimeLine.DateRange: a span of time from Start to End.
namespace Janus.Windows.TimeLine
{
    public class DateRange
    {
        public DateRange() { }

        public DateRange(System.DateTime start, System.DateTime end)
        {
            Start = start;
            End = end;
        }

        public System.DateTime Start { get; set; }
        public System.DateTime End { get; set; }
    }
}
