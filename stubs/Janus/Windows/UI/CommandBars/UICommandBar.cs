// Stands in for Janus.Windows.UI.CommandBars.UICommandBar: a tool bar that shows its commands (buttons, menus,
// separators, the combo boxes and font pickers of the manager's commands of the same key); a click
// raises the Click of the bar's command and of the manager's command of its key, and the bar's CommandClick with
// the manager's command (a toggle flips its check).
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommandBar : System.Windows.Forms.ToolStrip, System.ComponentModel.ISupportInitialize
    {
        public event Janus.Windows.UI.CommandBars.CommandEventHandler CommandClick;

        private readonly UICommandCollection commands = new UICommandCollection();
        private UICommandManager commandManager;

        public UICommandBar()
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
        public View View { get; set; }
        public CommandStyle CommandsStyle { get; set; }
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
        public Janus.Windows.UI.InheritableBoolean AllowClose { get; set; }
        public Janus.Windows.UI.InheritableBoolean AllowCustomize { get; set; }
        public Janus.Windows.UI.InheritableBoolean LockCommandBar { get; set; }
        public Janus.Windows.UI.InheritableBoolean ShowAddRemoveButton { get; set; }
        public Janus.Windows.UI.InheritableBoolean ShowCustomizeButton { get; set; }
        public new Janus.Windows.UI.InheritableBoolean ShowToolTips { get { return ShowItemToolTips ? Janus.Windows.UI.InheritableBoolean.True : Janus.Windows.UI.InheritableBoolean.False; } set { ShowItemToolTips = value != Janus.Windows.UI.InheritableBoolean.False; } }
        public Janus.Windows.UI.InheritableBoolean UseThemes { get; set; }
        public Janus.Windows.UI.InheritableBoolean Wrappable { get; set; }
        public System.Drawing.Point FloatingLocation { get; set; }
        public System.Drawing.Size FloatingSize { get; set; }
        public bool FullRow { get; set; }
        public int MergeRowOrder { get; set; }
        public int RowIndex { get; set; }

        private BarsDockStyle dockStyle = BarsDockStyle.Top;

        /// <summary>The side the bar docks on: it moves to the manager's rebar of that side.</summary>
        public BarsDockStyle DockStyle
        {
            get { return dockStyle; }
            set
            {
                dockStyle = value;
                if (commandManager == null) return;
                UIRebar rebar = value == BarsDockStyle.Bottom ? commandManager.BottomRebar : value == BarsDockStyle.Left ? commandManager.LeftRebar : value == BarsDockStyle.Right ? commandManager.RightRebar : commandManager.TopRebar;
                if (rebar != null && Parent != rebar)
                    rebar.Controls.Add(this);
            }
        }

        /// <summary>Shows the bar.</summary>
        public void Open() { Visible = true; }

        /// <summary>Hides the bar.</summary>
        public void Close() { Visible = false; }

        /// <summary>
        /// Commands that don't fit the bar's width go behind its overflow button. Mono's tool strip, when a command moves
        /// from the overflow back to the bar (the bar wider, or shown), lays the overflow out again with its former
        /// commands, which puts that command at the overflow's start, over the bar's first ones: a second pass places it.
        /// </summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            base.OnLayout(e);
        }

        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); ShowCommands(); }

        private static bool IsSeparator(CommandType type)
        {
            return type == CommandType.Separator || type == CommandType.MenuSeparator;
        }

        private void ShowCommands()
        {
            Items.Clear();
            foreach (UICommand barCommand in commands)
            {
                UICommand command = commandManager == null ? barCommand : commandManager.Resolve(barCommand);
                if (IsSeparator(barCommand.CommandType) || IsSeparator(command.CommandType))
                    Items.Add(new ToolStripSeparator());
                else if (command.CommandType == CommandType.ComboBoxCommand)
                    Items.Add(new ToolStripControlHost(command.GetUIComboBox()));
                else if (command.CommandType == CommandType.FontPickerCommand)
                    Items.Add(new ToolStripControlHost(command.GetUIFontPicker()));
                else if (command.Commands.Count > 0)
                    Items.Add(Menu(new ToolStripDropDownButton(command.Text) { Name = barCommand.Key }, command));
                else
                    Items.Add(Button(barCommand, command));
            }
        }

        /// <summary>A command with commands of its own is a menu: its commands drop down as menu items, a click on one as a button's.</summary>
        private ToolStripDropDownItem Menu(ToolStripDropDownItem menu, UICommand command)
        {
            foreach (UICommand barCommand in command.Commands)
            {
                UICommand item = commandManager == null ? barCommand : commandManager.Resolve(barCommand);
                if (IsSeparator(barCommand.CommandType) || IsSeparator(item.CommandType))
                    menu.DropDownItems.Add(new ToolStripSeparator());
                else if (item.Commands.Count > 0)
                    menu.DropDownItems.Add(Menu(new ToolStripMenuItem(item.Text) { Name = barCommand.Key }, item));
                else
                {
                    ToolStripMenuItem menuItem = new ToolStripMenuItem(item.Text, item.Image) { Name = barCommand.Key, Checked = item.IsChecked, Enabled = item.IsEnabled };
                    menuItem.Click += delegate { Clicked(barCommand, item, menuItem); };
                    menu.DropDownItems.Add(menuItem);
                }
            }
            return menu;
        }

        private ToolStripButton Button(UICommand barCommand, UICommand command)
        {
            ToolStripButton button = new ToolStripButton(command.Text) { Name = barCommand.Key, ToolTipText = command.ToolTipText, Checked = command.IsChecked };
            if (command.Image != null)
                button.Image = command.Image;
            else if (ImageList != null && command.ImageIndex >= 0 && command.ImageIndex < ImageList.Images.Count)
                button.Image = ImageList.Images[command.ImageIndex];
            button.Click += delegate { Clicked(barCommand, command, button); };
            return button;
        }

        private void Clicked(UICommand barCommand, UICommand command, ToolStripItem item)
        {
            if (commandManager != null)
                commandManager.RaiseCommandClick(command);
            else if (command.CommandType == CommandType.ToggleButton)
                command.IsChecked = !command.IsChecked;
            if (item is ToolStripButton) ((ToolStripButton)item).Checked = command.IsChecked; else ((ToolStripMenuItem)item).Checked = command.IsChecked;
            barCommand.PerformClick();
            if (command != barCommand) command.PerformClick();
            if (CommandClick != null) CommandClick(this, new CommandEventArgs(command));
        }

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }

        public CommandBarType CommandBarType { get; set; }

        private readonly Janus.Windows.UI.FormatStyle formatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle FormatStyle { get { return formatStyle; } }
        public new Janus.Windows.UI.InheritableBoolean AllowMerge { get { return base.AllowMerge ? Janus.Windows.UI.InheritableBoolean.True : Janus.Windows.UI.InheritableBoolean.False; } set { base.AllowMerge = value != Janus.Windows.UI.InheritableBoolean.False; } }
    }
}
