// Stands in for Janus.Windows.CalendarCombo.EditStyle: how a CalendarCombo edits its value (a drop-down calendar,
// or the edit control alone).
namespace Janus.Windows.CalendarCombo
{
    public enum EditStyle
    {
        DropDown,
        Control,
        SpinButton,
        /// <summary>Up and down buttons that step the value (the same as SpinButton).</summary>
        UpDown = SpinButton,
        /// <summary>Up and down buttons shown only while the control has the focus.</summary>
        SpinBoxShowFocus,
        /// <summary>The drop-down calendar drawn in the Office 2007 look.</summary>
        Office2007
    }
}
