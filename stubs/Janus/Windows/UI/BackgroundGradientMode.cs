// Stands in for Janus.Windows.UI.BackgroundGradientMode: the direction of a format style's background gradient.
namespace Janus.Windows.UI
{
    public enum BackgroundGradientMode
    {
        UseDefault,
        Horizontal,
        Vertical,
        DiagonalBackward,
        DiagonalForward,
        Solid
    }
}
