// Stands in for Janus.Windows.GridEX.ExpandBoxStyle: how the expand boxes of hierarchical rows are drawn.
namespace Janus.Windows.GridEX
{
    public enum ExpandBoxStyle
    {
        Default,
        None,
        Plus
    }
}
