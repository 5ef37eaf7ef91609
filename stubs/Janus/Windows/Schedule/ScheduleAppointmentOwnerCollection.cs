// Stands in for Janus.Windows.Schedule.ScheduleAppointmentOwnerCollection (outside code that can't be had):
// the owners of a multi-owner schedule, in order.
namespace Janus.Windows.Schedule
{
    public class ScheduleAppointmentOwnerCollection : System.Collections.Generic.List<ScheduleAppointmentOwner>
    {
        /// <summary>The owner of that key (any case), or null.</summary>
        public ScheduleAppointmentOwner this[string key]
        {
            get { return Find(o => string.Equals(o.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
        }
    }
}
