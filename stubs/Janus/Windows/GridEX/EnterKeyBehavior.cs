// Stands in for Janus.Windows.GridEX.EnterKeyBehavior: what the Enter key does in the grid.
namespace Janus.Windows.GridEX
{
    public enum EnterKeyBehavior
    {
        None,
        NextCell,
        MoveToNextCell,
        TabToNextControl,
        TabToNextColumn,
        TabToNextCell,
        ControlEnter,
        MoveToNextCellOrControl
    }
}
