// Stands in for Janus.Windows.Schedule.ScheduleFieldCollection (outside code that can't be had): the fields
// of a schedule, by position or key.
using System.Collections.Generic;

namespace Janus.Windows.Schedule
{
    public class ScheduleFieldCollection : List<ScheduleField>
    {
        /// <summary>The field of that key (any case), or null.</summary>
        public ScheduleField this[string key]
        {
            get { return Find(f => string.Equals(f.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>Whether a field of that key (any case) is there.</summary>
        public bool Contains(string key) { return this[key] != null; }
    }
}
