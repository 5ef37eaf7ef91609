// Stands in for Janus.Windows.Ribbon.CommandBox: a box of commands inside a ribbon group.
using System.ComponentModel;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.RibbonGroupDesigner, Janus.Windows.Ribbon.Design")]
    public class CommandBox : CommandBase
    {
        private readonly RibbonItemCollection<CommandBase> commands;

        public CommandBox()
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
