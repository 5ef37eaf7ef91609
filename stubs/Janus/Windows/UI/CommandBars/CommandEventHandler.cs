// Stands in for Janus.Windows.UI.CommandBars.CommandEventHandler (outside code that can't be had): the
// delegate of a command bar's CommandClick.
namespace Janus.Windows.UI.CommandBars
{
    public delegate void CommandEventHandler(object sender, CommandEventArgs e);
}
