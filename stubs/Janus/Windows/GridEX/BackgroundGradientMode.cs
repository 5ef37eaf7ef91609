// Stands in for Janus.Windows.GridEX.BackgroundGradientMode: the direction of a format style's background gradient.
namespace Janus.Windows.GridEX
{
    public enum BackgroundGradientMode
    {
        None,
        Horizontal,
        Vertical,
        DiagonalForward,
        DiagonalBackward,
        ForwardDiagonal,
        /// <summary>One colour, no gradient.</summary>
        Solid
    }
}
