// Stands in for Janus.Windows.UI.Dock.PanelDockState: whether a panel is docked, floating or auto-hidden.
namespace Janus.Windows.UI.Dock
{
    public enum PanelDockState
    {
        Docked,
        Floating,
        AutoHide,
        AutoHidden,
        /// <summary>Docked, as callers name it.</summary>
        Dock = Docked
    }
}
