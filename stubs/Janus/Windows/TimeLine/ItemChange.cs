// Stands in for Janus.Windows.TimeLine.ItemChange: what a change to a time line item alters.
namespace Janus.Windows.TimeLine
{
    public enum ItemChange { StartDate, Duration, TimeSpan }
}
