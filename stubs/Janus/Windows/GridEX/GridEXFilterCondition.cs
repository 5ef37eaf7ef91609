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
    }
}
