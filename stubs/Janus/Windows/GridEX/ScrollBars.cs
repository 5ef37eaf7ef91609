// Stands in for Janus.Windows.GridEX.ScrollBars: the scroll bars a grid shows.
namespace Janus.Windows.GridEX
{
    public enum ScrollBars
    {
        None,
        Horizontal,
        Vertical,
        Both,
        Automatic,
        Auto = Automatic
    }
}
