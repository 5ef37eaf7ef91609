// Stands in for Janus.Windows.UI.CommandBars.View: the kind of a command bar.
namespace Janus.Windows.UI.CommandBars
{
    public enum View
    {
        Custom,
        MenuBar,
        ToolBar
    }
}
