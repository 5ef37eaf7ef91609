// Stands in for Janus.Windows.Ribbon.ButtonGroup: a row of commands inside a ribbon group.
using System.ComponentModel;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.ButtonGroupDesigner, Janus.Windows.Ribbon.Design")]
    public class ButtonGroup : CommandBase
    {
        private readonly RibbonItemCollection<CommandBase> commands;

        public ButtonGroup()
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
