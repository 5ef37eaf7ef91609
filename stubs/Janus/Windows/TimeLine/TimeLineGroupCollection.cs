// Stands in for Janus.Windows.TimeLine.TimeLineGroupCollection (outside code that can't be had): the groups of a
// timeline, outermost first.
namespace Janus.Windows.TimeLine
{
    public class TimeLineGroupCollection : System.Collections.Generic.List<TimeLineGroup>
    {
        /// <summary>The position of the group of that key (its field's key, any case), or -1.</summary>
        public int IndexOf(string key)
        {
            return FindIndex(g => string.Equals(g.Key, key, System.StringComparison.OrdinalIgnoreCase));
        }
    }
}
