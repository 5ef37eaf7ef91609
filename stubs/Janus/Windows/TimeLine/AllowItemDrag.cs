// Stands in for Janus.Windows.TimeLine.AllowItemDrag (outside code that can't be had): where items may be dragged.
namespace Janus.Windows.TimeLine
{
    public enum AllowItemDrag
    {
        None,
        Default,
        Items,
        Groups,
        IntoItems,
        IntoInterval,
        InToEmptyArea,
        ToAnotherTimeline,
        Upwards,
        All
    }
}
