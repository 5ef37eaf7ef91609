// Stands in for Janus.Windows.GridEX.BoundMode: whether the grid reads a data source.

namespace Janus.Windows.GridEX
{
    public enum BoundMode
    {
        Bound,
        UnBound
    }
}
