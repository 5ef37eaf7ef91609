// Stands in for Janus.Windows.Ribbon.DropDownCommand: a command whose drop-down menu holds other commands.
namespace Janus.Windows.Ribbon
{
    public class DropDownCommand : CommandBase
    {
        private readonly RibbonItemCollection<CommandBase> commands;

        public DropDownCommand()
        {
            commands = new RibbonItemCollection<CommandBase>(this);
        }

        public RibbonItemCollection<CommandBase> Commands
        {
            get { return commands; }
        }

        internal override RibbonItemCollection<CommandBase> ChildCommands
        {
            get { return commands; }
        }
    }
}
