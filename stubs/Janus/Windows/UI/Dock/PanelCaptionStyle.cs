// Stands in for Janus.Windows.UI.Dock.PanelCaptionStyle: how a panel's caption is drawn.
namespace Janus.Windows.UI.Dock
{
    public enum PanelCaptionStyle
    {
        Default,
        Simple,
        Dark,
        Light,
        Flat,
        Complex,
        Normal,
        VisualStudio2005
    }
}
