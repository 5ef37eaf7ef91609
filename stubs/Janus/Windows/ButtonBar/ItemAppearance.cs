// Stands in for Janus.Windows.ButtonBar.ItemAppearance: how the items of a bar are drawn.
namespace Janus.Windows.ButtonBar
{
    public enum ItemAppearance
    {
        Default,
        Flat,
        Raised
    }
}
