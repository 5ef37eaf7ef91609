// Stands in for Janus.Windows.EditControls.ButtonStyle: how a UIButton behaves and looks.
namespace Janus.Windows.EditControls
{
    public enum ButtonStyle
    {
        Button,
        DropDownButton,
        SplitButton
    }
}
