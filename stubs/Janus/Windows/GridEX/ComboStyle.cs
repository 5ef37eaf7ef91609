// Stands in for Janus.Windows.GridEX.ComboStyle: the style of a GridEX edit control's combo box (as a CheckedComboBox's
// ComboStyle), with the values the project's code sets.
namespace Janus.Windows.GridEX
{
    public enum ComboStyle
    {
        /// <summary>Its text can be typed in.</summary>
        Combo,
        /// <summary>Its text is only picked from the list.</summary>
        DropDownList,
        /// <summary>Its text is a single line of the checked values (kept as set).</summary>
        Single
    }
}
