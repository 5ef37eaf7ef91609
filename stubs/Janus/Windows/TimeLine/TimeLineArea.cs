// Stands in for Janus.Windows.TimeLine.TimeLineArea (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public enum TimeLineArea
    {
        Background,
        Body,
        Date,
        Item,
        Items
    }
}
