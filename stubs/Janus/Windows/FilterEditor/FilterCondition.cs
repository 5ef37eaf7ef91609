// Stands in for Janus.Windows.FilterEditor.FilterCondition: one condition of the filter editor, on a field of its source.
namespace Janus.Windows.FilterEditor
{
    public class FilterCondition
    {
        /// <summary>The field the condition tests (a GridEXColumn when the source is a grid).</summary>
        public object Field { get; set; }

        public Janus.Data.ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }
    }
}
