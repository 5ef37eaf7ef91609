// Stands in for Janus.Windows.Schedule.BackgroundGradientMode (outside code that can't be had): how an area's two background colours blend.
namespace Janus.Windows.Schedule
{
    public enum BackgroundGradientMode
    {
        None,
        Solid,
        Horizontal,
        Vertical,
        ForwardDiagonal
    }
}
