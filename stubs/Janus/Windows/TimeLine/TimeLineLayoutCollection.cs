// Stands in for Janus.Windows.TimeLine.TimeLineLayoutCollection: the saved layouts of a time line.
namespace Janus.Windows.TimeLine
{
    public class TimeLineLayoutCollection : System.Collections.Generic.List<TimeLineLayout>
    {
    }
}
