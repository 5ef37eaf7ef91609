// Stands in for Janus.Windows.TimeLine.SortOrder (outside code that can't be had): the order a group sorts its rows in.
namespace Janus.Windows.TimeLine
{
    public enum SortOrder
    {
        Ascending,
        Descending
    }
}
