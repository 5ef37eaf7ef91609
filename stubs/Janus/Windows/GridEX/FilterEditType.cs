// Stands in for Janus.Windows.GridEX.FilterEditType: the editor a column shows in the filter row.
namespace Janus.Windows.GridEX
{
    public enum FilterEditType
    {
        Default,
        NoEdit,
        TextBox,
        Combo,
        DropDown,
        CalendarCombo,
        CheckBox,
        SuggestText
    }
}
