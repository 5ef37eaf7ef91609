// Stands in for Janus.Windows.GridEX.ButtonStyle: the kind of button a cell shows.
namespace Janus.Windows.GridEX
{
    public enum ButtonStyle
    {
        NoButton,
        Button,
        Ellipsis,
        DropDown,
        ComboDropDown,
        ConditionOperatorDropDown,
        AutoEdit,
        Default,
        ContextMenu,
        ImageAndText,
        EllipsisButton = Ellipsis
    }
}
