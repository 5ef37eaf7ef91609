// Stands in for Janus.Windows.GridEX.ThemedArea: the parts of a grid drawn with the system theme (flags).
namespace Janus.Windows.GridEX
{
    [System.Flags]
    public enum ThemedArea
    {
        None = 0,
        Headers = 1,
        FilterBar = 2,
        GroupByBox = 4,
        ControlBorder = 8
    }
}
