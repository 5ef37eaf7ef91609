// Stands in for Janus.Windows.GridEX.EndCustomEditEventHandler (outside code that can't be had): the
// delegate of the grid's EndCustomEdit event.
namespace Janus.Windows.GridEX
{
    public delegate void EndCustomEditEventHandler(object sender, EndCustomEditEventArgs e);
}
