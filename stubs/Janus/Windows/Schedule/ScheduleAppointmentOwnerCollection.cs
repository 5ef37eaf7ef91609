// Stands in for Janus.Windows.Schedule.ScheduleAppointmentOwnerCollection (outside code that can't be had):
// the owners of a multi-owner schedule, in order.
namespace Janus.Windows.Schedule
{
    public class ScheduleAppointmentOwnerCollection : System.Collections.Generic.List<ScheduleAppointmentOwner>
    {
        /// <summary>The schedule the owners belong to.</summary>
        internal Schedule Schedule { get; set; }

        /// <summary>Adds an owner; it belongs to this collection's schedule from then on.</summary>
        public new void Add(ScheduleAppointmentOwner owner)
        {
            if (owner != null) owner.Schedule = Schedule;
            base.Add(owner);
        }

        /// <summary>The owner of that key (any case), or null.</summary>
        public ScheduleAppointmentOwner this[string key]
        {
            get { return Find(o => string.Equals(o.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
        }
    }
}
