// Stands in for Janus.Windows.UI.Dock.PanelCaptionDisplayMode: what a panel's caption shows.
namespace Janus.Windows.UI.Dock
{
    public enum PanelCaptionDisplayMode { Default, Text, Image, ImageAndText }
}
