// Stands in for Janus.Windows.FilterEditor.AvailableConditionOperators: the comparisons the filter editor offers.
namespace Janus.Windows.FilterEditor
{
    public enum AvailableConditionOperators
    {
        All,
        Default,
        Text,
        Numeric,
        None
    }
}
