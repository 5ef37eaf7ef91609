// Stands in for Janus.Windows.Ribbon.CommandEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class CommandEventArgs : System.EventArgs
    {
        public CommandEventArgs() { }

        public CommandEventArgs(CommandBase command) { Command = command; }

        /// <summary>The command the event is about.</summary>
        public CommandBase Command { get; private set; }
    }
}
