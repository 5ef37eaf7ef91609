// Stands in for Janus.Windows.TimeLine.TimeLineGroup (outside code that can't be had): a field the timeline
// groups its items by, in an order.
namespace Janus.Windows.TimeLine
{
    public class TimeLineGroup
    {
        public TimeLineGroup() { }

        public TimeLineGroup(TimeLineField field) { Field = field; }

        public TimeLineGroup(TimeLineField field, SortOrder sortOrder) { Field = field; SortOrder = sortOrder; }

        public TimeLineField Field { get; set; }
        public SortOrder SortOrder { get; set; }
        /// <summary>The group's name: its field's key.</summary>
        public string Key { get { return Field == null ? "" : Field.Key; } }
    }
}
