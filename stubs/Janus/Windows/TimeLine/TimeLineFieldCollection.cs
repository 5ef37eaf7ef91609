// Stands in for Janus.Windows.TimeLine.TimeLineFieldCollection (outside code that can't be had): the fields of a
// timeline, by position or key.
using System.Collections.Generic;

namespace Janus.Windows.TimeLine
{
    public class TimeLineFieldCollection : List<TimeLineField>
    {
        /// <summary>The field of that key (any case), or null.</summary>
        public TimeLineField this[string key]
        {
            get { return Find(f => string.Equals(f.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>Whether a field of that key (any case) is there.</summary>
        public bool Contains(string key) { return this[key] != null; }
    }
}
