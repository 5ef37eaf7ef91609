// Stands in for Janus.Windows.TimeLine.ItemSizeMode (outside code that can't be had): how wide an item is drawn.
namespace Janus.Windows.TimeLine
{
    public enum ItemSizeMode
    {
        CurrentSize,
        StartupSize,
        StretchToFit,
        FitTimeInterval,
        Hour,
        ItemWidthLimitedByDay,
        AllowItemToExceedWidthInternal
    }
}
