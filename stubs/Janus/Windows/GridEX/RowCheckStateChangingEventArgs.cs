// Stands in for Janus.Windows.GridEX.RowCheckStateChangingEventArgs (outside code that can't be had): the data of a
// row's coming check-state change (the row, its new state, whether the change comes from the row itself or from a
// child row's check); setting Cancel keeps the row's state.
namespace Janus.Windows.GridEX
{
    public class RowCheckStateChangingEventArgs : System.ComponentModel.CancelEventArgs
    {
        public RowCheckStateChangingEventArgs(GridEXRow row, RowCheckState checkState, CheckStateChangeType changeType)
        {
            Row = row;
            CheckState = checkState;
            ChangeType = changeType;
        }

        public GridEXRow Row { get; private set; }
        public RowCheckState CheckState { get; private set; }
        public CheckStateChangeType ChangeType { get; private set; }
    }
}
