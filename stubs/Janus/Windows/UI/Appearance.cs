// Stands in for Janus.Windows.UI.Appearance (outside code that can't be had): how a Janus button draws its border.
namespace Janus.Windows.UI
{
    public enum Appearance
    {
        Normal,
        Flat,
        FlatBorderless
    }
}
