// Stands in for Janus.Windows.UI.Dock.PanelVisualStyle: the look of a panel manager's panels.
namespace Janus.Windows.UI.Dock
{
    public enum PanelVisualStyle
    {
        Standard,
        Office2003,
        Office2007,
        VS2005,
        Custom
    }
}
