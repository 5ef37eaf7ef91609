// Stands in for Janus.Windows.UI.Dock.PanelInnerAreaStyle: how a panel's inner area is drawn.
namespace Janus.Windows.UI.Dock
{
    public enum PanelInnerAreaStyle
    {
        Default,
        Window,
        ContainerPanel,
        UseFormatStyle,
        UseControlBoxColor,
        UseInheritedColors
    }
}
