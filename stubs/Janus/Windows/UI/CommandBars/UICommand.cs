// Stands in for Janus.Windows.UI.CommandBars.UICommand: a command (menu or toolbar item) with its Text.
using System.ComponentModel;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommand : Component
    {
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> Popup;
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> Click;

        public UICommand()
        {
        }

        public UICommand(string key, string text)
        {
            Key = key;
            Text = text;
        }

        public UICommand(string key)
        {
            Key = key;
        }

        /// <summary>A copy of a command (its key, text, type, image, tag and state; not its handlers).</summary>
        public UICommand(UICommand command)
        {
            if (command == null) throw new System.ArgumentNullException("command");
            Key = command.Key; Text = command.Text; Name = command.Name; CommandType = command.CommandType; CategoryName = command.CategoryName;
            ImageIndex = command.ImageIndex; Image = command.Image; ToolTipText = command.ToolTipText; IsChecked = command.IsChecked; IsEnabled = command.IsEnabled;
            Tag = command.Tag; TagString = command.TagString; ImageKey = command.ImageKey; Visible = command.Visible;
        }

        public string Key { get; set; }

        public string Text { get; set; }

        public string Name { get; set; }
        public CommandType CommandType { get; set; }
        public string CategoryName { get; set; }
        /// <summary>The place of the command among merged menus.</summary>
        public int MergeOrder { get; set; }
        public int ImageIndex { get; set; } = -1;
        public System.Drawing.Image Image { get; set; }
        public string ToolTipText { get; set; }
        public bool IsChecked { get; set; }
        public bool IsEnabled { get; set; } = true;
        /// <summary>Enabled as the designer writes it; False disables the command (IsEnabled), True and Default enable it.</summary>
        public Janus.Windows.UI.InheritableBoolean Enabled
        {
            get { return IsEnabled ? Janus.Windows.UI.InheritableBoolean.True : Janus.Windows.UI.InheritableBoolean.False; }
            set { IsEnabled = value != Janus.Windows.UI.InheritableBoolean.False; }
        }
        public System.Drawing.Size Size { get; set; }
        public ContentAlignment TextAlignment { get; set; } = ContentAlignment.MiddleCenter;
        public TextImageRelation TextImageRelation { get; set; }
        /// <summary>Raised when the value of the command's control (combo box, text box) changes.</summary>
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> ControlValueChanged;
        public System.Windows.Forms.Shortcut Shortcut { get; set; }
        public FrequencyMode FrequencyMode { get; set; }
        public CommandStyle CommandStyle { get; set; }
        public Janus.Windows.UI.InheritableBoolean IsEditableControl { get; set; }
        public int ControlWidth { get; set; }
        public CommandMergeType MergeType { get; set; }
        public System.Drawing.Color ImageReplaceableColor { get; set; }

        /// <summary>The designer's checked state; True checks the command.</summary>
        public Janus.Windows.UI.InheritableBoolean Checked
        {
            get { return IsChecked ? Janus.Windows.UI.InheritableBoolean.True : Janus.Windows.UI.InheritableBoolean.False; }
            set { IsChecked = value == Janus.Windows.UI.InheritableBoolean.True; }
        }

        private readonly UICommandCollection commands = new UICommandCollection();

        /// <summary>The commands of the command's drop-down (a menu).</summary>
        public UICommandCollection Commands
        {
            get { return commands; }
        }

        private readonly UICommandStateStyles stateStyles = new UICommandStateStyles();

        public UICommandStateStyles StateStyles
        {
            get { return stateStyles; }
        }

        /// <summary>The value of the command's control (combo box, font or colour picker).</summary>
        public object ControlValue { get; set; }

        /// <summary>The manager that raises the command's events.</summary>
        internal UICommandManager Manager { get; set; }

        private Janus.Windows.EditControls.UIComboBox comboBox;
        private Janus.Windows.EditControls.UIFontPicker fontPicker;

        /// <summary>The combo box of a ComboBoxCommand; picking an item sets ControlValue (the item's value).</summary>
        public Janus.Windows.EditControls.UIComboBox GetUIComboBox()
        {
            if (comboBox == null)
            {
                comboBox = new Janus.Windows.EditControls.UIComboBox();
                if (ControlWidth > 0) comboBox.Width = ControlWidth;
                comboBox.SelectedIndexChanged += delegate
                {
                    Janus.Windows.EditControls.UIComboBoxItem item = comboBox.SelectedItem as Janus.Windows.EditControls.UIComboBoxItem;
                    SetControlValue(item != null ? item.Value : comboBox.SelectedItem);
                };
            }
            return comboBox;
        }

        /// <summary>The font picker of a FontPickerCommand; picking a family sets ControlValue (the FontFamily).</summary>
        public Janus.Windows.EditControls.UIFontPicker GetUIFontPicker()
        {
            if (fontPicker == null)
            {
                fontPicker = new Janus.Windows.EditControls.UIFontPicker();
                fontPicker.SelectedIndexChanged += delegate { SetControlValue(fontPicker.SelectedItem); };
            }
            return fontPicker;
        }

        private void SetControlValue(object value)
        {
            if (value == null) return;
            ControlValue = value;
            if (ControlValueChanged != null) ControlValueChanged(this, new CommandEventArgs(this));
            if (Manager != null) Manager.RaiseCommandControlValueChanged(this);
        }

        /// <summary>Raises Click, as a click on the command's button or menu item does.</summary>
        internal void PerformClick()
        {
            if (Click != null) Click(this, new CommandEventArgs(this));
        }

        public Janus.Windows.UI.InheritableBoolean Visible { get; set; } = Janus.Windows.UI.InheritableBoolean.True;
        public string ImageKey { get; set; }
        public object Tag { get; set; }
        public string TagString { get; set; }
        public DropDownButtonStyle DropDownButtonStyle { get; set; }

        /// <summary>Closes the command's drop-down (the stand-in shows none open).</summary>
        public void Collapse() { }

        private System.Windows.Forms.Control control;

        /// <summary>The control the command shows: its combo box for a combo command, else the one given it.</summary>
        public System.Windows.Forms.Control Control
        {
            get { return control ?? (CommandType == CommandType.ComboBoxCommand || CommandType == CommandType.ComboBox ? GetUIComboBox() : null); }
            set { control = value; }
        }

        public System.Drawing.Icon Icon { get; set; }

        /// <summary>Opens the command's drop-down (the stand-in draws none).</summary>
        public void Expand() { }

        private Janus.Windows.EditControls.UIColorPicker colorPicker;

        /// <summary>The colour picker of a colour-picker command.</summary>
        public Janus.Windows.EditControls.UIColorPicker GetUIColorPicker()
        {
            return colorPicker ?? (colorPicker = new Janus.Windows.EditControls.UIColorPicker());
        }
    }
}
