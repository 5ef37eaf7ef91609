// Stands in for Janus.Windows.TimeLine.TimeLineGroupRow: a row of a grouped time line: the value its items
// share in the group's field, its items, and whether it is expanded.
namespace Janus.Windows.TimeLine
{
    public class TimeLineGroupRow
    {
        public TimeLineGroupRow(TimeLineGroup group, object value)
        {
            Group = group;
            Value = value;
        }

        public TimeLineGroup Group { get; private set; }
        public object Value { get; private set; }
        public bool Expanded { get; set; } = true;
        public System.Collections.Generic.List<TimeLineItem> Items { get; } = new System.Collections.Generic.List<TimeLineItem>();
    }
}
