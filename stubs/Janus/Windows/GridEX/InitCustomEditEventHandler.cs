// Stands in for Janus.Windows.GridEX.InitCustomEditEventHandler (outside code that can't be had): the
// delegate of the grid's InitCustomEdit event.
namespace Janus.Windows.GridEX
{
    public delegate void InitCustomEditEventHandler(object sender, InitCustomEditEventArgs e);
}
