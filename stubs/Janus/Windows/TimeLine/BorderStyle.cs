// Stands in for Janus.Windows.TimeLine.BorderStyle (outside code that can't be had): the border of the timeline.
namespace Janus.Windows.TimeLine
{
    public enum BorderStyle
    {
        None,
        FixedSingle
    }
}
