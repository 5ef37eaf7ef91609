// Stands in for Janus.Windows.UI.Dock.ActiveCaptionMode: when a panel's caption is drawn as active.
namespace Janus.Windows.UI.Dock
{
    public enum ActiveCaptionMode
    {
        Always,
        Never,
        WhenFloating
    }
}
