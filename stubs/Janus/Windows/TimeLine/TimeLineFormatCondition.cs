// Stands in for Janus.Windows.TimeLine.TimeLineFormatCondition (outside code that can't be had): the image the
// items meeting a condition (a field compared with a value) show.
namespace Janus.Windows.TimeLine
{
    public class TimeLineFormatCondition
    {
        public TimeLineFormatCondition() { }

        public TimeLineFormatCondition(TimeLineField field, ConditionOperator conditionOperator, object value1)
        {
            Field = field;
            ConditionOperator = conditionOperator;
            Value1 = value1;
        }

        public TimeLineField Field { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }
        public bool Enabled { get; set; } = true;
        /// <summary>The style a matching item takes.</summary>
        public TimeLineFormatStyle FormatStyle { get; set; } = new TimeLineFormatStyle();
        /// <summary>The condition in the form of a filter (field, operator, value).</summary>
        public TimeLineFilterCondition FilterCondition { get; set; }

        /// <summary>The image (index in the timeline's image list) a matching item shows (-1: none).</summary>
        public int ImageIndex { get; set; } = -1;

        /// <summary>Whether the item meets the condition (equal to the value, or not empty).</summary>
        public bool Matches(TimeLineItem item)
        {
            if (!Enabled || Field == null) return false;
            object value = item.GetValue(Field.Key);
            string text = value == null || value is System.DBNull ? "" : System.Convert.ToString(value);
            if (ConditionOperator == ConditionOperator.NotIsNull) return text.Length > 0;
            return string.Equals(text, System.Convert.ToString(Value1), System.StringComparison.OrdinalIgnoreCase);
        }
    }
}
