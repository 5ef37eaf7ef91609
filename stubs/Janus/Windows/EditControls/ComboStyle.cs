// Stands in for Janus.Windows.EditControls.ComboStyle: whether a UIComboBox's text can be typed in.
namespace Janus.Windows.EditControls
{
    public enum ComboStyle
    {
        Combo,
        DropDownList,
        /// <summary>A drop-down list whose text can be typed in.</summary>
        DropDown,
        /// <summary>A list whose text is only picked, never typed (as DropDownList).</summary>
        ReadOnlyList
    }
}
