// Stands in for Janus.Windows.TimeLine.TimeLineField (outside code that can't be had): a field of the timeline's
// items (a property of its data source's items).
namespace Janus.Windows.TimeLine
{
    public class TimeLineField
    {
        public TimeLineField(string key) { Key = key; DataMember = key; }

        public string Key { get; private set; }

        /// <summary>The data source item's property the field reads.</summary>
        public string DataMember { get; set; }

        public override string ToString() { return Key; }
    }
}
