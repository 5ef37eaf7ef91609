// Stands in for Janus.Windows.Schedule.ScheduleAppointment (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class ScheduleAppointment
    {
        private readonly System.Collections.Generic.Dictionary<string, object> values = new System.Collections.Generic.Dictionary<string, object>(System.StringComparer.OrdinalIgnoreCase);

        public ScheduleAppointment() { }

        public ScheduleAppointment(System.DateTime startTime, System.DateTime endTime)
        {
            StartTime = startTime;
            EndTime = endTime;
        }

        public ScheduleAppointment(System.DateTime startTime, System.DateTime endTime, string text)
            : this(startTime, endTime)
        {
            Text = text ?? "";
        }

        /// <summary>Where the schedule last drew the appointment (empty when it is not shown).</summary>
        internal System.Drawing.Rectangle Bounds { get; set; }

        /// <summary>The appointment's rectangle in the schedule that shows it.</summary>
        public System.Drawing.Rectangle GetBounds() { return Bounds; }

        /// <summary>A copy of the appointment with its values.</summary>
        public ScheduleAppointment Clone()
        {
            ScheduleAppointment copy = new ScheduleAppointment(StartTime, EndTime, Text);
            copy.Description = Description;
            copy.AllDayEvent = AllDayEvent;
            copy.Tag = Tag;
            copy.Owner = Owner;
            copy.Key = Key;
            copy.Visible = Visible;
            copy.BorderColor = BorderColor;
            foreach (System.Collections.Generic.KeyValuePair<string, object> v in values) copy.values[v.Key] = v.Value;
            return copy;
        }

        public string Text { get; set; } = "";

        public string Description { get; set; } = "";

        public System.DateTime StartTime { get; set; }

        public System.DateTime EndTime { get; set; }

        public bool AllDayEvent { get; set; }

        /// <summary>The object the appointment stands for (an activity, a contact of a date event).</summary>
        public object Tag { get; set; }

        /// <summary>The value of a field of the appointment's record; null for one it has not.</summary>
        public object GetValue(string field)
        {
            object value;
            return values.TryGetValue(field, out value) ? value : null;
        }

        /// <summary>Sets the value of a field of the appointment's record.</summary>
        public void SetValue(string field, object value)
        {
            values[field] = value;
        }

        /// <summary>The owner (of a multi-owner schedule) the appointment belongs to: its owner's value.</summary>
        public object Owner { get; set; }

        /// <summary>The time from start to end.</summary>
        public System.TimeSpan Duration
        {
            get { return EndTime - StartTime; }
            set { EndTime = StartTime + value; }
        }

        public string Key { get; set; }

        /// <summary>Whether the appointment shows, as set.</summary>
        public bool Visible { get; set; } = true;

        /// <summary>The appointment's own format (its colours), as set.</summary>
        public ScheduleFormatStyle FormatStyle { get; } = new ScheduleFormatStyle();

        public System.Drawing.Color BorderColor { get; set; } = System.Drawing.Color.Empty;
    }
}
