// Stands in for Janus.Windows.UI.CommandBars.CommandStyle (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public enum CommandStyle
    {
        Default,
        Image,
        ImageAndText,
        Text,
        TextImage,
        TextOnly,
        DropDown,
        ButtonText,
        ComboBox
    }
}
