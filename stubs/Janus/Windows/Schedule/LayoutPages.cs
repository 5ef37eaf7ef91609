// Stands in for Janus.Windows.Schedule.LayoutPages: whether a printed month or week takes one page or two.
namespace Janus.Windows.Schedule
{
    public enum LayoutPages
    {
        OnePage,
        TwoPages,
        Flow
    }
}
