// Stands in for Janus.Windows.Ribbon.RibbonContextMenu (outside code that can't be had): the type that the project's declarations name.
// A context menu of ribbon commands: Show opens a drop-down with one item per command (drop-down
// commands with their own sub-items); Closed is raised when it closes.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.ContextMenuDesigner, Janus.Windows.Ribbon.Design")]
    public class RibbonContextMenu : Component
    {
        private readonly RibbonItemCollection<CommandBase> commands;
        internal object designer;
        internal readonly ChildMenu childMenu = new ChildMenu();

        public event EventHandler Closed;

        public RibbonContextMenu()
        {
            commands = new RibbonItemCollection<CommandBase>(this);
        }

        public RibbonItemCollection<CommandBase> Commands
        {
            get { return commands; }
        }

        public string Name { get; set; }

        public VisualStyle VisualStyle { get; set; }

        public Office2007ColorScheme Office2007ColorScheme { get; set; }

        public Color Office2007CustomColor { get; set; }

        public void Show(Control control, Point point)
        {
            ContextMenuStrip strip = new ContextMenuStrip();
            AddItems(strip.Items, commands);
            strip.Closed += delegate
            {
                if (Closed != null)
                    Closed(this, EventArgs.Empty);
            };
            childMenu.Open(strip, control, point);
        }

        private static void AddItems(ToolStripItemCollection items, RibbonItemCollection<CommandBase> commands)
        {
            foreach (CommandBase command in commands)
            {
                if (!command.Visible)
                    continue;
                if (command is SeparatorCommand)
                {
                    items.Add(new ToolStripSeparator());
                    continue;
                }
                ToolStripMenuItem item = new ToolStripMenuItem(command.Text);
                if (command is DropDownCommand)
                    AddItems(item.DropDownItems, ((DropDownCommand)command).Commands);
                items.Add(item);
            }
        }
    }
}
