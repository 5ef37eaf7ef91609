// Stands in for Janus.Windows.TimeLine.TimeLineFormatConditionCollection (outside code that can't be had): the
// format conditions of a timeline, in order.
namespace Janus.Windows.TimeLine
{
    public class TimeLineFormatConditionCollection : System.Collections.Generic.List<TimeLineFormatCondition>
    {
    }
}
