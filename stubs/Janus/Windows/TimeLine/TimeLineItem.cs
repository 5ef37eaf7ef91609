// Stands in for Janus.Windows.TimeLine.TimeLineItem (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class TimeLineItem
    {

        private readonly System.Collections.Generic.Dictionary<string, object> values = new System.Collections.Generic.Dictionary<string, object>(System.StringComparer.OrdinalIgnoreCase);

        public TimeLineItem() { }

        public TimeLineItem(System.DateTime startTime, System.DateTime endTime)
        {
            StartTime = startTime;
            EndTime = endTime;
        }

        public object Key { get; set; }

        /// <summary>The group row the item is in (set when the time line gives its group rows).</summary>
        public TimeLineGroupRow ParentRow { get; set; }

        /// <summary>A copy of the item with its values.</summary>
        public TimeLineItem Clone()
        {
            TimeLineItem copy = new TimeLineItem(StartTime, EndTime);
            copy.Key = Key;
            copy.Text = Text;
            copy.Comments = Comments;
            copy.AllDayEvent = AllDayEvent;
            copy.Tag = Tag;
            copy.ParentRow = ParentRow;
            foreach (System.Collections.Generic.KeyValuePair<string, object> v in values) copy.values[v.Key] = v.Value;
            return copy;
        }
        public string Text { get; set; }
        public string Comments { get; set; }
        public System.DateTime StartTime { get; set; }
        public System.DateTime EndTime { get; set; }

        /// <summary>The time from start to end.</summary>
        public System.TimeSpan Duration
        {
            get { return EndTime - StartTime; }
            set { EndTime = StartTime + value; }
        }
        public bool AllDayEvent { get; set; }
        public object Tag { get; set; }

        public object GetValue(string field)
        {
            object value;
            return values.TryGetValue(field, out value) ? value : null;
        }

        /// <summary>Sets a field of the item's record.</summary>
        public void SetValue(string field, object value)
        {
            values[field] = value;
        }
    }
}
