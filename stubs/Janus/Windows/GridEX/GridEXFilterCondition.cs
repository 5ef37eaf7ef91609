// Stands in for Janus.Windows.GridEX.GridEXFilterCondition: a condition on one column that a table's
// FilterCondition applies to the rows the grid shows (as the row filter of the bound table's view).
namespace Janus.Windows.GridEX
{
    public class GridEXFilterCondition
    {
        public GridEXColumn Column { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }

        /// <summary>The condition itself (what a stored filter keeps).</summary>
        public GridEXFilterCondition FilterCondition
        {
            get { return this; }
        }

        /// <summary>A copy of the condition.</summary>
        public GridEXFilterCondition Clone()
        {
            return (GridEXFilterCondition)MemberwiseClone();
        }

        /// <summary>The condition as text, e.g. "City = 'Boston'".</summary>
        public override string ToString()
        {
            return (Column == null ? "" : Column.Key) + " " + ConditionOperator + " '" + System.Convert.ToString(Value1, System.Globalization.CultureInfo.InvariantCulture) + "'";
        }

        /// <summary>The condition as a DataView row filter; empty without a column.</summary>
        internal string ToRowFilter()
        {
            if (Column == null || Column.Key == "")
                return "";
            string column = "[" + Column.Key.Replace("]", "\\]") + "]";
            string value = System.Convert.ToString(Value1, System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''");
            switch (ConditionOperator)
            {
                case ConditionOperator.NotEqual:
                    return "Convert(" + column + ", 'System.String') <> '" + value + "'";
                case ConditionOperator.Contains:
                    return "Convert(" + column + ", 'System.String') LIKE '%" + EscapeLike(value) + "%'";
                case ConditionOperator.BeginsWith:
                    return "Convert(" + column + ", 'System.String') LIKE '" + EscapeLike(value) + "%'";
                default:
                    return "Convert(" + column + ", 'System.String') = '" + value + "'";
            }
        }

        private static string EscapeLike(string value)
        {
            return value.Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]");
        }

        public GridEXFilterCondition() { }

        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
        {
            Column = column;
            ConditionOperator = conditionOperator;
            Value1 = value1;
        }

        /// <summary>A condition with two values (Between).</summary>
        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1, object value2)
            : this(column, conditionOperator, value1)
        {
            Value2 = value2;
        }

        /// <summary>The second value (Between, NotBetween).</summary>
        public object Value2 { get; set; }

        /// <summary>Whether the condition is negated (NOT).</summary>
        public bool Negation { get; set; }

        private readonly System.Collections.Generic.List<GridEXFilterCondition> conditions = new System.Collections.Generic.List<GridEXFilterCondition>();

        /// <summary>The conditions joined to this one (AddCondition).</summary>
        public System.Collections.Generic.List<GridEXFilterCondition> Conditions { get { return conditions; } }

        /// <summary>The operator that joins this condition to the one before it.</summary>
        public LogicalOperator LogicalOperator { get; set; }

        /// <summary>Joins another condition to this one.</summary>
        public void AddCondition(LogicalOperator logicalOperator, GridEXFilterCondition condition)
        {
            condition.LogicalOperator = logicalOperator;
            conditions.Add(condition);
        }

        /// <summary>Joins another condition to this one with And.</summary>
        public void AddCondition(GridEXFilterCondition condition)
        {
            AddCondition(LogicalOperator.And, condition);
        }
    }
}
