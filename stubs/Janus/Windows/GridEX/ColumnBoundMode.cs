// Stands in for Janus.Windows.GridEX.ColumnBoundMode: whether a column shows a field of the data source.
namespace Janus.Windows.GridEX
{
    public enum ColumnBoundMode
    {
        Bound,
        UnBound,
        UseDescriptor,
        UnboundFetch
    }
}
