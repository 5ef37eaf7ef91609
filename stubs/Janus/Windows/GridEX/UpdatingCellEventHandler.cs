// Stands in for Janus.Windows.GridEX.UpdatingCellEventHandler (outside code that can't be had): the
// delegate of the grid's UpdatingCell event.
namespace Janus.Windows.GridEX
{
    public delegate void UpdatingCellEventHandler(object sender, UpdatingCellEventArgs e);
}
