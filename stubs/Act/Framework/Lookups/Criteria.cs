// Stand-in for Act.Framework.Lookups.Criteria: one condition of a lookup (a field holding a text).
namespace Act.Framework.Lookups
{
    public class Criteria
    {
        internal readonly string FieldName;
        internal readonly string Value;

        internal Criteria(string fieldName, string value) { FieldName = fieldName; Value = value; }

        internal bool Matches(Record record)
        {
            object v = record.Get(FieldName);
            return v != null && v.ToString().IndexOf(Value, System.StringComparison.OrdinalIgnoreCase) >= 0;
        }
    }
}
