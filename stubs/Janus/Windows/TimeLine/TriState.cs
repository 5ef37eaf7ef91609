// Stands in for Janus.Windows.TimeLine.TriState: a setting that is on, off or left to the default (the order of the grid's TriState).
namespace Janus.Windows.TimeLine
{
    public enum TriState { Empty, True, False, NotSet }
}
