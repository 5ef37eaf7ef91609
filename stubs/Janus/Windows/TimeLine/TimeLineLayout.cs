// Stands in for Janus.Windows.TimeLine.TimeLineLayout: a saved timeline layout.
namespace Janus.Windows.TimeLine
{
    public class TimeLineLayout
    {
    }
}
