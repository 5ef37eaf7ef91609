// Stands in for Janus.Windows.UI.CommandBars.ContentAlignment: where a command's text sits in its button.
namespace Janus.Windows.UI.CommandBars
{
    public enum ContentAlignment
    {
        TopLeft,
        TopCenter,
        TopRight,
        MiddleLeft,
        MiddleCenter,
        MiddleRight,
        BottomLeft,
        BottomCenter,
        BottomRight
    }
}
