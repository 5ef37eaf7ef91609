// Stands in for Janus.Windows.TimeLine.GridLineStyle: how the grid lines are drawn.
namespace Janus.Windows.TimeLine
{
    public enum GridLineStyle { Solid, Dotted }
}
