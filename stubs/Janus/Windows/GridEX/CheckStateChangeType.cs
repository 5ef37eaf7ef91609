// Stands in for Janus.Windows.GridEX.CheckStateChangeType (outside code that can't be had): whether a row's check
// state changes because the row itself is checked or because a child row's check changes it.
namespace Janus.Windows.GridEX
{
    public enum CheckStateChangeType
    {
        RowCheckChanging = 0,
        ChildCheckChanging = 1
    }
}
