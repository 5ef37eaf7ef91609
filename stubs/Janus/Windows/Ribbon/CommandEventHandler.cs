// Stands in for Janus.Windows.Ribbon.CommandEventHandler (outside code that can't be had): the handler of a ribbon
// command's events.
namespace Janus.Windows.Ribbon
{
    public delegate void CommandEventHandler(object sender, CommandEventArgs e);
}
