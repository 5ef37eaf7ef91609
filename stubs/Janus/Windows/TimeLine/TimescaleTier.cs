// Stands in for Janus.Windows.TimeLine.TimescaleTier (outside code that can't be had): one tier of the timeline's
// time scale (its interval, how many of them a cell spans and the format of its labels), kept as set.
namespace Janus.Windows.TimeLine
{
    public class TimescaleTier
    {
        public TimeLineInterval Interval { get; set; } = TimeLineInterval.Day;
        public int Count { get; set; } = 1;
        public string CustomFormat { get; set; } = "";
    }
}
