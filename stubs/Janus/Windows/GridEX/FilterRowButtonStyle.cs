// Stands in for Janus.Windows.GridEX.FilterRowButtonStyle: the button a column's cell of the filter row shows.
namespace Janus.Windows.GridEX
{
    public enum FilterRowButtonStyle
    {
        ConditionOperatorDropDown,
        ComboBox
    }
}
