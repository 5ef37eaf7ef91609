// Stands in for Janus.Windows.UI.CommandBars.UICommandManager (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class UICommandManager : System.ComponentModel.Component
    {
        public event System.EventHandler<Janus.Windows.UI.CommandBars.DialogEventArgs> CustomizeDialogShown;

        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandClick;
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandControlValueChanged;
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandMouseHover;

    }
}
