// Stands in for Janus.Windows.GridEX.RowCheckState (outside code that can't be had): a row's check state.
namespace Janus.Windows.GridEX
{
    public enum RowCheckState
    {
        Unchecked = 0,
        Checked = 1
    }
}
