// Stands in for Janus.Windows.UI.CommandBars.UICommandManager (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class UICommandManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public UICommandManager() { commands.Manager = this; }

        /// <summary>Adds the manager to the designer's container, which disposes of it with the form.</summary>
        public UICommandManager(System.ComponentModel.IContainer container) { commands.Manager = this; if (container != null) container.Add(this); }

        public UIRebar TopRebar { get { return top; } set { top = Attach(value); } }
        public UIRebar BottomRebar { get { return bottom; } set { bottom = Attach(value); } }
        public UIRebar LeftRebar { get { return left; } set { left = Attach(value); } }
        public UIRebar RightRebar { get { return right; } set { right = Attach(value); } }
        private UIRebar top, bottom, left, right;

        private UIRebar Attach(UIRebar rebar)
        {
            if (rebar != null) rebar.CommandManager = this;
            return rebar;
        }

        /// <summary>The form or user control whose rebars the manager fills.</summary>
        public System.Windows.Forms.Control ContainerControl { get; set; }
        public System.Guid Id { get; set; }
        public System.Windows.Forms.ImageList ImageList { get; set; }
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
        public System.Drawing.Color Office2007CustomColor { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Whether the bars' Add or Remove Buttons item shows.</summary>
        public Janus.Windows.UI.InheritableBoolean ShowAddRemoveButton { get; set; }

        public event System.EventHandler<Janus.Windows.UI.CommandBars.DialogEventArgs> CustomizeDialogShown;

        public event Janus.Windows.UI.CommandBars.CommandEventHandler CommandClick;
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandControlValueChanged;
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> CommandMouseHover;

        private readonly UICommandCollection commands = new UICommandCollection();

        public UICommandCollection Commands
        {
            get { return commands; }
        }

        private readonly UICommandBarCollection commandBars = new UICommandBarCollection();
        private readonly System.Collections.Generic.List<UIContextMenu> contextMenus = new System.Collections.Generic.List<UIContextMenu>();
        private readonly System.Collections.Generic.List<UICommandCategory> categories = new System.Collections.Generic.List<UICommandCategory>();
        private readonly UIContextMenu editContextMenu = new UIContextMenu();

        public UICommandBarCollection CommandBars { get { return commandBars; } }
        public System.Collections.Generic.List<UIContextMenu> ContextMenus { get { return contextMenus; } }
        public System.Collections.Generic.List<UICommandCategory> Categories { get { return categories; } }
        /// <summary>The menu of edit commands shown on text boxes.</summary>
        public UIContextMenu EditContextMenu { get { return editContextMenu; } }

        public bool AlwaysShowFullMenus { get; set; }

        /// <summary>Whether the user may close, customize and merge the command bars (kept as set).</summary>
        public Janus.Windows.UI.InheritableBoolean AllowClose { get; set; }
        public Janus.Windows.UI.InheritableBoolean AllowCustomize { get; set; }
        public bool AllowMerge { get; set; } = true;
        public int DaysForInfrequency { get; set; }
        public bool LockCommandBars { get; set; }
        public bool UseThemes { get; set; }
        public bool ShowQuickCustomizeMenu { get; set; } = true;
        /// <summary>Whether menus drop a shadow (kept as set; the stand-in draws none).</summary>
        public bool ShowShadowUnderMenus { get; set; } = true;
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }

        /// <summary>Shows the menu when the control is right-clicked.</summary>
        public void SetContextMenu(System.Windows.Forms.Control control, UIContextMenu contextMenu)
        {
            if (contextMenu != null) contextMenu.CommandManager = this;
            control.ContextMenuStrip = contextMenu;
        }

        /// <summary>The manager's command of that key, else the given one.</summary>
        internal UICommand Resolve(UICommand command)
        {
            return (command.Key == null ? null : commands[command.Key]) ?? command;
        }

        /// <summary>A click on a button or menu item of the command: a toggle flips its check, then CommandClick.</summary>
        internal void RaiseCommandClick(UICommand command)
        {
            if (command.CommandType == CommandType.ToggleButton)
                command.IsChecked = !command.IsChecked;
            if (CommandClick != null) CommandClick(this, new CommandEventArgs(command));
        }

        internal void RaiseCommandControlValueChanged(UICommand command)
        {
            if (CommandControlValueChanged != null) CommandControlValueChanged(this, new CommandEventArgs(command));
        }

        /// <summary>Writes the commands to the stream (XML).</summary>
        public void SaveLayoutFile(System.IO.Stream stream)
        {
            UICommandLayoutFile.Save(commands, stream);
        }

        /// <summary>Replaces the commands with those of a layout written by SaveLayoutFile.</summary>
        public void LoadLayoutFile(System.IO.Stream stream)
        {
            UICommandLayoutFile.Load(commands, stream);
        }


        public CommandStyle CommandsStyle { get; set; }
        public Janus.Windows.UI.InheritableBoolean ShowCustomizeButton { get; set; }

        public System.Drawing.Color OfficeCustomColor { get; set; }

        private readonly UICommandStateStyles commandsStateStyles = new UICommandStateStyles();
        public UICommandStateStyles CommandsStateStyles { get { return commandsStateStyles; } }

        public object Tag { get; set; }

        /// <summary>Forgets the bar settings saved for the manager (the stand-in keeps none).</summary>
        public void ResetComponentSettings() { }
    }
}
