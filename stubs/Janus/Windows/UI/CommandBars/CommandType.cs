// Stands in for Janus.Windows.UI.CommandBars.CommandType: what a command is in its bar.
namespace Janus.Windows.UI.CommandBars
{
    public enum CommandType
    {
        Command,
        Separator,
        ToggleButton,
        ComboBoxCommand,
        FontPickerCommand,
        ColorPickerCommand,
        TextBoxCommand,
        DateTimePickerCommand,
        ComboBox,
        ControlContainer,
        MenuSeparator,
        CheckButton,
        Combo,
        Spin,
        ColorPicker,
        ColorCommand,
        /// <summary>A text shown in the bar (a label).</summary>
        Text,
        /// <summary>A button that opens a list of commands.</summary>
        DropDown,
        /// <summary>A command that holds other commands.</summary>
        Container
    }
}
