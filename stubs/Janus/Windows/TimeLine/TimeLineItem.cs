// Stands in for Janus.Windows.TimeLine.TimeLineItem (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class TimeLineItem
    {

        private readonly System.Collections.Generic.Dictionary<string, object> values = new System.Collections.Generic.Dictionary<string, object>(System.StringComparer.OrdinalIgnoreCase);

        public object Key { get; set; }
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
