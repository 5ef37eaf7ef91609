// Stands in for Janus.Windows.GridEX.GridLineStyle: how a grid's lines are drawn.
namespace Janus.Windows.GridEX
{
    public enum GridLineStyle
    {
        Solid,
        Dotted,
        Dots,
        /// <summary>Lines in a light colour.</summary>
        Light
    }
}
