// Stand-in for Act.Framework.ComparisonFilterCriteria: a "field compared with a value" filter.
using System;

namespace Act.Framework
{
    public abstract class ComparisonFilterCriteria
    {
        public enum Operation { EqualTo }

        public Operation Comparison { get; private set; }
        public object Value { get; private set; }

        protected ComparisonFilterCriteria(Operation comparison, object value) { Comparison = comparison; Value = value; }

        /// <summary>Whether a field's value passes the filter (the value is read as the field's type).</summary>
        protected bool Passes(object fieldValue)
        {
            object want = Value;
            if (fieldValue != null && want != null && !(want.GetType() == fieldValue.GetType()))
                want = Convert.ChangeType(want, fieldValue.GetType());
            return Equals(fieldValue, want);
        }
    }
}
