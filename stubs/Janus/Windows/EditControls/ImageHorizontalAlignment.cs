// Stands in for Janus.Windows.EditControls.ImageHorizontalAlignment (outside code that can't be had): where a button's image sits across it.
namespace Janus.Windows.EditControls
{
    public enum ImageHorizontalAlignment
    {
        Empty,
        Near,
        Center,
        Far
    }
}
