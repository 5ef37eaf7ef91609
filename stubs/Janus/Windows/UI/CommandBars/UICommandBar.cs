// Stands in for Janus.Windows.UI.CommandBars.UICommandBar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class UICommandBar : System.Windows.Forms.ToolStrip
    {
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandClick;

    }
}
