// Stands in for Janus.Windows.TimeLine.TimeLineGroupCollection (outside code that can't be had): the groups of a
// timeline, outermost first.
namespace Janus.Windows.TimeLine
{
    public class TimeLineGroupCollection : System.Collections.Generic.List<TimeLineGroup>
    {
    }
}
