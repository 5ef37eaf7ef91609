// Stands in for Janus.Windows.GridEX.FilterRowUpdateMode: when the filter row applies what was typed.
namespace Janus.Windows.GridEX
{
    public enum FilterRowUpdateMode
    {
        WhenValueChanges,
        OnValueChangeOrEnterKey,
        CurrentCellOrEnterKey
    }
}
