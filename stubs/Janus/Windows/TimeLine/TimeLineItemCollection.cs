// Stands in for Janus.Windows.TimeLine.TimeLineItemCollection (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class TimeLineItemCollection
    {
    }
}
