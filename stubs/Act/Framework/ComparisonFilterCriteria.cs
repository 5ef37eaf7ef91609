// Stand-in for Act.Framework.ComparisonFilterCriteria: a "field compared with a value" filter.
using System;

namespace Act.Framework
{
    public class ComparisonFilterCriteria : IFilterCriteria
    {
        private readonly Act.Framework.ComponentModel.DBFieldDescriptor field;

        /// <summary>Records whose field compares with the value.</summary>
        public ComparisonFilterCriteria(Act.Framework.ComponentModel.DBFieldDescriptor field, Operation comparison, object value) : this(comparison, value) { this.field = field; }

        public string GetClause() { return (field == null ? "" : field.Name) + " = '" + Value + "'"; }

        internal bool PassesRecord(Record record) { return field == null || Passes(field.ValueOf(record)); }

        public enum Operation { EqualTo, Equals, Equal, NotEqual, NotEquals, GreaterThanOrEqual, GreaterThanOrEqualTo = GreaterThanOrEqual, None, GreaterThan, LessThan, LessThanOrEqual, Like }

        public Operation Comparison { get; private set; }
        public object Value { get; private set; }

        protected ComparisonFilterCriteria(Operation comparison, object value) { Comparison = comparison; Value = value; }

        /// <summary>Whether a field's value passes the filter (the value is read as the field's type).</summary>
        protected bool Passes(object fieldValue)
        {
            object want = Value;
            // a text pattern, % standing for any run of characters
            if (Comparison == Operation.Like)
                return fieldValue != null && System.Text.RegularExpressions.Regex.IsMatch(fieldValue.ToString(), "^" + System.Text.RegularExpressions.Regex.Escape(Convert.ToString(want)).Replace("%", ".*") + "$", System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
            if (fieldValue is bool && want != null && !(want is bool))
            {
                // a yes/no field compared with 0/1 (or "0"/"1", "true"/"false")
                string t = want.ToString().Trim();
                want = t != "0" && t.Length > 0 && !string.Equals(t, "false", StringComparison.OrdinalIgnoreCase);
            }
            else if (fieldValue is Guid && want is string)
            {
                // a text that is no Guid (as "") is no value of the field: no record matches, as a database's comparison finds none
                Guid id;
                if (!Guid.TryParse((string)want, out id)) return false;
                want = id;
            }
            else if (fieldValue != null && want != null && !(want.GetType() == fieldValue.GetType()))
                want = Convert.ChangeType(want, fieldValue.GetType());
            if (Comparison == Operation.NotEqual || Comparison == Operation.NotEquals) return !Equals(fieldValue, want);
            if (Comparison == Operation.GreaterThanOrEqual || Comparison == Operation.GreaterThan || Comparison == Operation.LessThan || Comparison == Operation.LessThanOrEqual)
            {
                if (fieldValue is bool) fieldValue = (bool)fieldValue ? 1 : 0;
                if (want is bool) want = (bool)want ? 1 : 0;
                if (fieldValue == null || want == null) return false;
                int order = System.Collections.Comparer.DefaultInvariant.Compare(fieldValue, Convert.ChangeType(want, fieldValue.GetType()));
                return Comparison == Operation.GreaterThan ? order > 0 : Comparison == Operation.LessThan ? order < 0 : Comparison == Operation.LessThanOrEqual ? order <= 0 : order >= 0;
            }
            return Equals(fieldValue, want);
        }
    }
}
