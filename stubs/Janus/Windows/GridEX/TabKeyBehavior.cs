// Stands in for Janus.Windows.GridEX.TabKeyBehavior: whether Tab moves between the grid's cells or to the next control.
namespace Janus.Windows.GridEX
{
    public enum TabKeyBehavior
    {
        CellNavigation,
        ControlNavigation,
        SelectNextControl
    }
}
