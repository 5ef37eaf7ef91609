// Stands in for Janus.Windows.UI.CommandBars.DropDownButtonStyle: how a command with a drop-down shows its arrow.
namespace Janus.Windows.UI.CommandBars
{
    public enum DropDownButtonStyle
    {
        Default,
        DropDown,
        SplitButton
    }
}
