// Stand-in for Act.Framework.Lookups.Criteria: one condition of a lookup (a field holding a text).
namespace Act.Framework.Lookups
{
    public class Criteria
    {
        private readonly string fieldName;
        // true for a criterion with an operator; one made from a field and a text alone tests "contains"
        private readonly bool compares;

        /// <summary>The column the criterion tests.</summary>
        internal string FieldName { get { return Column != null ? Column.Column : fieldName; } }

        /// <summary>The text the value compares as (null for none or a ValueEnum such as "blank").</summary>
        internal string Text { get { return Value == null || Value is ValueEnum ? null : Value.ToString(); } }

        internal Criteria(string fieldName, string value) { this.fieldName = fieldName; Value = value; }

        /// <summary>A criterion as ACT!'s lookups take it: the field (column), how it compares, with what, and how it joins the next criterion.</summary>
        public Criteria(LogicalOperator logicalOperator, int leftParens, int rightParens, CriteriaColumn column, OperatorEnum op, object value)
        {
            LogicalOperator = logicalOperator;
            LeftParentheses = leftParens;
            RightParentheses = rightParens;
            Column = column;
            Operator = op;
            Value = value;
            compares = true;
        }

        /// <summary>A range criterion (between value and value2, both included).</summary>
        public Criteria(LogicalOperator logicalOperator, int leftParens, int rightParens, CriteriaColumn column, OperatorEnum op, object value, object value2)
            : this(logicalOperator, leftParens, rightParens, column, op, value)
        {
            Value2 = value2;
        }

        /// <summary>How the criterion joins the next one.</summary>
        public LogicalOperator LogicalOperator { get; set; }

        /// <summary>The field tested.</summary>
        public CriteriaColumn Column { get; private set; }

        /// <summary>How the field compares with the value.</summary>
        public OperatorEnum Operator { get; private set; }

        /// <summary>What the field is compared with (a text, number, date or ValueEnum).</summary>
        public object Value { get; private set; }

        /// <summary>The second value of a range (between); null for other comparisons.</summary>
        public object Value2 { get; set; }

        /// <summary>The parentheses that open before and close after the criterion.</summary>
        public int LeftParentheses { get; private set; }
        public int RightParentheses { get; private set; }

        /// <summary>Whether the record meets the criteria, each joined to the next by its logical operator (And before Or).</summary>
        internal static bool MatchesAll(Criteria[] criteria, Record record)
        {
            if (criteria == null || criteria.Length == 0) return true;
            bool any = false, term = true;
            for (int i = 0; i < criteria.Length; i++)
            {
                term = term && criteria[i].Matches(record);
                if (criteria[i].LogicalOperator == LogicalOperator.Or || i == criteria.Length - 1) { any = any || term; term = true; }
            }
            return any;
        }

        internal bool Matches(Record record)
        {
            if (compares) return Compare(record.Get(FieldName));
            object v = record.Get(FieldName);
            return v != null && v.ToString().IndexOf(Text ?? "", System.StringComparison.OrdinalIgnoreCase) >= 0;
        }
        private bool Compare(object v)
        {
            string text = v == null ? "" : v.ToString();
            string value = Text ?? "";
            switch (Operator)
            {
                case OperatorEnum.IsNull: case OperatorEnum.IsNullValue: case OperatorEnum.IS_EMPTY: case OperatorEnum.DoesNotHaveValue:
                    return text.Length == 0;
                case OperatorEnum.IsNotNull: case OperatorEnum.NotNull: case OperatorEnum.NotEmpty: case OperatorEnum.IsNotEmpty: case OperatorEnum.IS_NOTEMPTY: case OperatorEnum.DoesHaveValue: case OperatorEnum.IsNotBlank:
                    return text.Length > 0;
                case OperatorEnum.Contains: case OperatorEnum.Containing_the_text: case OperatorEnum.Like:
                    return text.IndexOf(value, System.StringComparison.OrdinalIgnoreCase) >= 0;
                case OperatorEnum.BeginsWith: case OperatorEnum.Starting_with: case OperatorEnum.BEGINS:
                    return text.StartsWith(value, System.StringComparison.OrdinalIgnoreCase);
                case OperatorEnum.EndsWith: case OperatorEnum.EndingWith: case OperatorEnum.ENDS:
                    return text.EndsWith(value, System.StringComparison.OrdinalIgnoreCase);
                case OperatorEnum.NotEqual: case OperatorEnum.NotEquals: case OperatorEnum.NotEqualTo: case OperatorEnum.DoNotEqual: case OperatorEnum.IS_NOT_EQUAL_TO:
                    return !Same(v, text, value);
                case OperatorEnum.GreaterThan: case OperatorEnum.GREATER:
                    return text.Length > 0 && Order(text, value) > 0;
                case OperatorEnum.GreaterThanOrEqualTo: case OperatorEnum.IsGreaterThanOrEqualTo: case OperatorEnum.GreaterThanOrEqual: case OperatorEnum.GREATER_EQUAL:
                    return text.Length > 0 && Order(text, value) >= 0;
                case OperatorEnum.LessThan: case OperatorEnum.IsLessThan: case OperatorEnum.LESS:
                    return text.Length > 0 && Order(text, value) < 0;
                case OperatorEnum.LessThanOrEqualTo: case OperatorEnum.LessThanOrEqual: case OperatorEnum.LESS_EQUAL:
                    return text.Length > 0 && Order(text, value) <= 0;
                default:
                    return Same(v, text, value);
            }
        }

        /// <summary>How the field's value orders against the criterion's: as numbers where both are, else as texts.</summary>
        private static int Order(string text, string value)
        {
            decimal a, b;
            if (decimal.TryParse(text, out a) && decimal.TryParse(value, out b)) return a.CompareTo(b);
            return string.Compare(text.Trim(), value.Trim(), System.StringComparison.OrdinalIgnoreCase);
        }

        private static bool Same(object v, string text, string value)
        {
            decimal a, b;
            if (v != null && !(v is string) && decimal.TryParse(text, out a) && decimal.TryParse(value, out b)) return a == b;
            return string.Equals(text.Trim(), value.Trim(), System.StringComparison.OrdinalIgnoreCase);
        }
    }
}
