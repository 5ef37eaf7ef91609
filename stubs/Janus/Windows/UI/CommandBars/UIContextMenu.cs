// Stands in for Janus.Windows.UI.CommandBars.UIContextMenu: a context menu that shows its commands; a
// click raises the command's Click and the menu's CommandClick with the manager's command.
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UIContextMenu : System.Windows.Forms.ContextMenuStrip, System.ComponentModel.ISupportInitialize
    {
        public event Janus.Windows.UI.CommandBars.CommandEventHandler CommandClick;

        private readonly UICommandCollection commands = new UICommandCollection();
        private UICommandManager commandManager;

        public UIContextMenu()
        {
            commands.Changed += delegate { ShowCommands(); };
        }

        public UICommandCollection Commands { get { return commands; } }

        public UICommandManager CommandManager
        {
            get { return commandManager; }
            set { commandManager = value; ShowCommands(); }
        }

        public string Key { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }

        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); ShowCommands(); }

        /// <summary>Shows the menu over the control at the mouse pointer.</summary>
        public void Show(System.Windows.Forms.Control control)
        {
            Show(control, control.PointToClient(System.Windows.Forms.Cursor.Position));
        }

        private static bool IsSeparator(CommandType type)
        {
            return type == CommandType.Separator || type == CommandType.MenuSeparator;
        }

        private void ShowCommands()
        {
            Items.Clear();
            foreach (UICommand menuCommand in commands)
            {
                UICommand command = commandManager == null ? menuCommand : commandManager.Resolve(menuCommand);
                if (IsSeparator(menuCommand.CommandType) || IsSeparator(command.CommandType))
                {
                    Items.Add(new ToolStripSeparator());
                    continue;
                }
                UICommand clicked = menuCommand;
                ToolStripMenuItem item = new ToolStripMenuItem(command.Text) { Name = menuCommand.Key, Image = command.Image, ShortcutKeys = (Keys)command.Shortcut };
                item.Click += delegate
                {
                    if (commandManager != null) commandManager.RaiseCommandClick(command);
                    clicked.PerformClick();
                    // The menu's command stands for the manager's command of its key: that one's Click is raised too.
                    if (command != clicked) command.PerformClick();
                    if (CommandClick != null) CommandClick(this, new CommandEventArgs(command));
                };
                Items.Add(item);
            }
        }

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
    }
}
