// Stands in for Janus.Windows.GridEX.GroupsChangingEventHandler (outside code that can't be had): the
// delegate of the grid's GroupsChanging event.
namespace Janus.Windows.GridEX
{
    public delegate void GroupsChangingEventHandler(object sender, GroupsChangingEventArgs e);
}
