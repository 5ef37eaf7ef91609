// Stands in for Janus.Windows.GridEX.EditingCellEventHandler (outside code that can't be had): the
// delegate of the grid's EditingCell event.
namespace Janus.Windows.GridEX
{
    public delegate void EditingCellEventHandler(object sender, EditingCellEventArgs e);
}
