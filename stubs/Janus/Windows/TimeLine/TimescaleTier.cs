// Stands in for Janus.Windows.TimeLine.TimescaleTier (outside code that can't be had): one of the three tiers a
// time line's time scale has (its interval, how many of them a cell spans, the format and font of its labels:
// those of a Timescale), kept as set.
namespace Janus.Windows.TimeLine
{
    public class TimescaleTier : Timescale
    {
    }
}
