// Stands in for Janus.Windows.UI.Dock.ScrollMode: how far a scrolling panel moves a step.
namespace Janus.Windows.UI.Dock
{
    public enum ScrollMode
    {
        Line,
        Page,
        Pixel,
        Automatic,
        Both,
        Auto
    }
}
