// Stands in for Janus.Windows.GridEX.RowLoadEventHandler (outside code that can't be had): the
// delegate of the grid's LoadingRow and FormattingRow event.
namespace Janus.Windows.GridEX
{
    public delegate void RowLoadEventHandler(object sender, RowLoadEventArgs e);
}
