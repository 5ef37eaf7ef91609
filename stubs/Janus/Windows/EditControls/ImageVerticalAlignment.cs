// Stands in for Janus.Windows.EditControls.ImageVerticalAlignment (outside code that can't be had): where a button's image sits up and down it.
namespace Janus.Windows.EditControls
{
    public enum ImageVerticalAlignment
    {
        Empty,
        Top,
        Center,
        Bottom,
        Near
    }
}
