// Stands in for Janus.Windows.Schedule.ScheduleAppointmentOwner (outside code that can't be had): a column of
// the schedule's multi-owner view (a user, a group, an activity type ...), whose appointments it shows.
namespace Janus.Windows.Schedule
{
    public class ScheduleAppointmentOwner
    {
        /// <summary>An owner: the value its appointments' owner field holds, the text its header shows and
        /// the index of its image.</summary>
        public ScheduleAppointmentOwner(object value, string text, int imageIndex)
        {
            Value = value;
            Text = text;
            ImageIndex = imageIndex;
            Key = System.Convert.ToString(value);
        }

        public object Value { get; set; }
        public string Text { get; set; }
        public int ImageIndex { get; set; }
        public string Key { get; set; }

        /// <summary>The schedule whose Owners hold this owner (null until it is added).</summary>
        public Schedule Schedule { get; internal set; }

        /// <summary>The hours this owner's column shades.</summary>
        public WorkingHoursSchema WorkingHourSchema { get; } = new WorkingHoursSchema();

        public override string ToString() { return Text; }
    }
}
