// Stands in for Janus.Windows.GridEX.ColumnActionEventHandler (outside code that can't be had): the
// delegate of the grid's column events (CellUpdated, CellValueChanged).
namespace Janus.Windows.GridEX
{
    public delegate void ColumnActionEventHandler(object sender, ColumnActionEventArgs e);
}
