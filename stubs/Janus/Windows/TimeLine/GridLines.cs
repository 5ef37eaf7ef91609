// Stands in for Janus.Windows.TimeLine.GridLines: the grid lines a time line draws.
namespace Janus.Windows.TimeLine
{
    public enum GridLines { None, Horizontal, Vertical, RowColumn }
}
