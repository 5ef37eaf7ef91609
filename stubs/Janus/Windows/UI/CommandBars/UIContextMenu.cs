// Stands in for Janus.Windows.UI.CommandBars.UIContextMenu (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class UIContextMenu : System.Windows.Forms.ContextMenuStrip
    {
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandClick;

    }
}
