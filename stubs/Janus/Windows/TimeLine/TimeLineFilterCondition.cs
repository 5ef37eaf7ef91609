// Stands in for Janus.Windows.TimeLine.TimeLineFilterCondition: a field compared with a value; a format
// condition's filter says which items take its style.
namespace Janus.Windows.TimeLine
{
    public class TimeLineFilterCondition
    {
        public TimeLineFilterCondition() { }

        public TimeLineFilterCondition(TimeLineField field, ConditionOperator conditionOperator, object value1)
        {
            Field = field;
            ConditionOperator = conditionOperator;
            Value1 = value1;
        }

        public TimeLineField Field { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }
    }
}
