// Stands in for Janus.Windows.GridEX.EditType: the editor a column's cells show.
namespace Janus.Windows.GridEX
{
    public enum EditType
    {
        NoEdit,
        TextBox,
        Combo,
        DropDownList,
        CalendarCombo,
        MultiColumnDropDownList,
        CheckBox,
        Default,
        Slider
    }
}
