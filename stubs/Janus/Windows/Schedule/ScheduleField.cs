// Stands in for Janus.Windows.Schedule.ScheduleField (outside code that can't be had): a field of the
// schedule's appointments (a property of its data source's items).
namespace Janus.Windows.Schedule
{
    public class ScheduleField
    {
        public ScheduleField(string key) { Key = key; }

        /// <summary>The field's name (the data source item's property).</summary>
        public string Key { get; private set; }

        /// <summary>The data source field the schedule field reads (its key).</summary>
        public string DataMember { get { return Key; } }

        public override string ToString() { return Key; }
    }
}
