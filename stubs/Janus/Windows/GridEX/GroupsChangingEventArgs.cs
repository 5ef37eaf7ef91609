// Stands in for Janus.Windows.GridEX.GroupsChangingEventArgs (outside code that can't be had): the event data of a
// grid's GroupsChanging, which a handler may cancel.
namespace Janus.Windows.GridEX
{
    public class GroupsChangingEventArgs : System.ComponentModel.CancelEventArgs
    {
    }
}
