// Stands in for Janus.Windows.Ribbon.CommandType: the kind of a ribbon command, as the design helper tells it.
namespace Janus.Windows.Ribbon
{
    public enum CommandType
    {
        Button,
        CheckBox,
        ComboBox,
        TextBox,
        ContainerControl,
        DropDownCommand,
        Gallery,
        Separator,
        ButtonGroup,
        CommandBox,
        RibbonGroup,
        BackstageTab,
        LivePreviewButton,
        RibbonComboBox,
        ImageCommand
    }
}
