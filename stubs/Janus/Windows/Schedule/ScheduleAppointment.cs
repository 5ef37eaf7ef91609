// Stands in for Janus.Windows.Schedule.ScheduleAppointment (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class ScheduleAppointment
    {
        private readonly System.Collections.Generic.Dictionary<string, object> values = new System.Collections.Generic.Dictionary<string, object>(System.StringComparer.OrdinalIgnoreCase);

        public string Text { get; set; } = "";

        public string Description { get; set; } = "";

        public System.DateTime StartTime { get; set; }

        public System.DateTime EndTime { get; set; }

        public bool AllDayEvent { get; set; }

        /// <summary>The value of a field of the appointment's record; null for one it has not.</summary>
        public object GetValue(string field)
        {
            object value;
            return values.TryGetValue(field, out value) ? value : null;
        }

        internal void SetValue(string field, object value)
        {
            values[field] = value;
        }
    }
}
