// Stands in for Janus.Windows.GridEX.SortIndicator: the sort arrow a column header shows.
namespace Janus.Windows.GridEX
{
    public enum SortIndicator
    {
        Default,
        None,
        Ascending,
        Descending
    }
}
