// Stands in for Janus.Windows.TimeLine.TimeLineItemCollection (outside code that can't be had): the items a
// timeline holds.
namespace Janus.Windows.TimeLine
{
    public class TimeLineItemCollection : System.Collections.Generic.List<TimeLineItem>
    {
    }
}
