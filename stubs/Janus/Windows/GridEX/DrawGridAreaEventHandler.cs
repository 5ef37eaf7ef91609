// Stands in for Janus.Windows.GridEX.DrawGridAreaEventHandler (outside code that can't be had): the
// delegate of the grid's DrawGridArea event.
namespace Janus.Windows.GridEX
{
    public delegate void DrawGridAreaEventHandler(object sender, DrawGridAreaEventArgs e);
}
