// Stands in for Janus.Windows.GridEX.GridLines: which lines a grid draws between its cells.
namespace Janus.Windows.GridEX
{
    public enum GridLines
    {
        Default,
        None,
        Horizontal,
        Vertical,
        Both
    }
}
