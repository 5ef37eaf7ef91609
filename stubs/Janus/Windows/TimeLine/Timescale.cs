// Stands in for Janus.Windows.TimeLine.Timescale: a tier of a time line's time scale: the interval of its cells,
// how many intervals a cell spans, the format and font of its texts.
namespace Janus.Windows.TimeLine
{
    public class Timescale
    {
        public TimeLineInterval Interval { get; set; } = TimeLineInterval.Day;
        public int Count { get; set; } = 1;
        public string CustomFormat { get; set; } = "";
        public System.Drawing.Font Font { get; set; }
    }
}
