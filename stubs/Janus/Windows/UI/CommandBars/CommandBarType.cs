// Stands in for Janus.Windows.UI.CommandBars.CommandBarType: whether a command bar is a menu bar or a toolbar.
namespace Janus.Windows.UI.CommandBars
{
    public enum CommandBarType
    {
        Toolbar,
        MenuBar
    }
}
