// Stands in for Janus.Windows.GridEX.ParseEditValueEventHandler (outside code that can't be had): the
// delegate of the grid's ParseEditValue event.
namespace Janus.Windows.GridEX
{
    public delegate void ParseEditValueEventHandler(object sender, ParseEditValueEventArgs e);
}
