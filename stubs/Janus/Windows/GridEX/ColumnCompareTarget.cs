// Stands in for Janus.Windows.GridEX.ColumnCompareTarget: what a column's filter and sort compare: the value or the text shown.
namespace Janus.Windows.GridEX
{
    public enum ColumnCompareTarget
    {
        Value,
        Text,
        DisplayText,
        CellText,
        UseEditValue,
        SelectedValue
    }
}
