// Stands in for Janus.Windows.Schedule.ScheduleFilterCondition (outside code that can't be had): a condition an
// appointment's field meets (compared with one or two values), joined with further conditions by And or Or.
using System.Collections.Generic;

namespace Janus.Windows.Schedule
{
    public class ScheduleFilterCondition
    {
        private readonly List<ScheduleFilterCondition> conditions = new List<ScheduleFilterCondition>();

        public ScheduleFilterCondition() { }

        public ScheduleFilterCondition(ScheduleField field, ConditionOperator conditionOperator, object value1)
        {
            Field = field;
            ConditionOperator = conditionOperator;
            Value1 = value1;
        }

        public ScheduleFilterCondition(ScheduleField field, ConditionOperator conditionOperator, object value1, object value2)
            : this(field, conditionOperator, value1)
        {
            Value2 = value2;
        }

        public ScheduleField Field { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }

        /// <summary>Fields whose values the condition compares with instead of Value1/Value2 (null for none).</summary>
        public ScheduleField ValueField1 { get; set; }
        public ScheduleField ValueField2 { get; set; }

        public string Key { get; set; }

        /// <summary>The condition as a whole (this one with those joined to it).</summary>
        public ScheduleFilterCondition FilterCondition { get { return this; } }

        /// <summary>The condition as text: (field operator value) and the conditions joined to it.</summary>
        public override string ToString()
        {
            string text = Field == null ? "" : "(" + Field.Key + " " + ConditionOperator + " " + System.Convert.ToString(Value1) + ")";
            foreach (ScheduleFilterCondition c in conditions) text += " " + c.LogicalOperator + " " + c;
            return text;
        }

        /// <summary>True: the condition is met where its test fails.</summary>
        public bool Negation { get; set; }

        /// <summary>How this condition joins the one before it among its parent's conditions.</summary>
        public LogicalOperator LogicalOperator { get; set; }

        /// <summary>The conditions joined to this one.</summary>
        public List<ScheduleFilterCondition> Conditions { get { return conditions; } }

        /// <summary>Joins a condition to this one by And or Or.</summary>
        public void AddCondition(LogicalOperator logicalOperator, ScheduleFilterCondition condition)
        {
            condition.LogicalOperator = logicalOperator;
            conditions.Add(condition);
        }

        public void RemoveCondition(ScheduleFilterCondition condition) { conditions.Remove(condition); }

        /// <summary>Whether the appointment meets this condition and those joined to it (in order, And and Or alike).</summary>
        public bool Matches(ScheduleAppointment appointment)
        {
            bool result = Field == null || Test(appointment);
            if (Negation) result = !result;
            foreach (ScheduleFilterCondition c in conditions)
                result = c.LogicalOperator == LogicalOperator.Or ? result || c.Matches(appointment) : result && c.Matches(appointment);
            return result;
        }

        private bool Test(ScheduleAppointment appointment)
        {
            object value = appointment.GetValue(Field.Key);
            object v1 = ValueField1 != null ? appointment.GetValue(ValueField1.Key) : Value1;
            string text = value == null || value is System.DBNull ? "" : System.Convert.ToString(value);
            string s1 = v1 == null ? "" : System.Convert.ToString(v1);
            switch (ConditionOperator)
            {
                case ConditionOperator.IsNull: case ConditionOperator.IsEmpty: return text.Length == 0;
                case ConditionOperator.NotIsNull: return text.Length > 0;
                case ConditionOperator.Contains: case ConditionOperator.Like: return text.IndexOf(s1, System.StringComparison.OrdinalIgnoreCase) >= 0;
                case ConditionOperator.DoesNotContain: case ConditionOperator.NotContains: case ConditionOperator.NotLike: return text.IndexOf(s1, System.StringComparison.OrdinalIgnoreCase) < 0;
                case ConditionOperator.BeginsWith: return text.StartsWith(s1, System.StringComparison.OrdinalIgnoreCase);
                case ConditionOperator.GreaterThan: return Compare(value, v1) > 0;
                case ConditionOperator.GreaterThanOrEqualTo: return Compare(value, v1) >= 0;
                case ConditionOperator.LessThan: return Compare(value, v1) < 0;
                case ConditionOperator.LessThanOrEqualTo: return Compare(value, v1) <= 0;
                default: return Compare(value, v1) == 0;
            }
        }

        // Numbers, dates and booleans compare by value, the rest as text ignoring case.
        private static int Compare(object a, object b)
        {
            if (a == null || a is System.DBNull) return b == null ? 0 : -1;
            if (b == null) return 1;
            try
            {
                if (a is System.IComparable && !(a is string)) return ((System.IComparable)a).CompareTo(System.Convert.ChangeType(b, a.GetType(), System.Globalization.CultureInfo.InvariantCulture));
            }
            catch (System.FormatException) { }
            catch (System.InvalidCastException) { }
            return string.Compare(System.Convert.ToString(a), System.Convert.ToString(b), System.StringComparison.OrdinalIgnoreCase);
        }
    }
}
