// Stands in for Janus.Windows.CalendarCombo.EditStyle: how a CalendarCombo edits its value (a drop-down calendar,
// or the edit control alone).
namespace Janus.Windows.CalendarCombo
{
    public enum EditStyle
    {
        DropDown,
        Control
    }
}
