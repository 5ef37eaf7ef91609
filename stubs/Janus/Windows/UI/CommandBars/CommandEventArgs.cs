// Stands in for Janus.Windows.UI.CommandBars.CommandEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class CommandEventArgs : System.EventArgs
    {
        public CommandEventArgs()
        {
        }

        public CommandEventArgs(UICommand command)
        {
            Command = command;
        }

        /// <summary>The command clicked or changed.</summary>
        public UICommand Command { get; private set; }
    }
}
