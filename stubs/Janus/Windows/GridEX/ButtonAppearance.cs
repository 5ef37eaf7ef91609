// Stands in for Janus.Windows.GridEX.ButtonAppearance: how the buttons of cell editors are drawn.
namespace Janus.Windows.GridEX
{
    public enum ButtonAppearance
    {
        Regular,
        Flat,
        Popup,
        Default
    }
}
