// Stands in for Janus.Windows.UI.CommandBars.BarsDockStyle (outside code that can't be had): where a command bar docks.
namespace Janus.Windows.UI.CommandBars
{
    public enum BarsDockStyle
    {
        Top,
        Bottom,
        Left,
        Right
    }
}
