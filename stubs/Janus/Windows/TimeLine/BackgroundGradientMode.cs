// Stands in for Janus.Windows.TimeLine.BackgroundGradientMode: the direction of a background gradient.
namespace Janus.Windows.TimeLine
{
    public enum BackgroundGradientMode { None, Horizontal, Vertical, Diagonal }
}
