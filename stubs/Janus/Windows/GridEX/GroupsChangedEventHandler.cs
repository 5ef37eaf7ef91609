// Stands in for Janus.Windows.GridEX.GroupsChangedEventHandler (outside code that can't be had): the
// delegate of the grid's GroupsChanged event.
namespace Janus.Windows.GridEX
{
    public delegate void GroupsChangedEventHandler(object sender, GroupsChangedEventArgs e);
}
