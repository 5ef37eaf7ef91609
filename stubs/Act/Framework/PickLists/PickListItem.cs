// Stands in for Act.Framework.PickLists.PickListItem (outside code that can't be had): one entry of a pick list,
// its value and the description shown beside it.
namespace Act.Framework.PickLists
{
    public class PickListItem
    {
        public PickListItem(object value) : this(value, string.Empty) { }

        public PickListItem(object value, string description)
        {
            Value = value;
            Description = description ?? string.Empty;
        }

        /// <summary>The entry as written to the field.</summary>
        public object Value { get; set; }

        public string Description { get; set; }

        /// <summary>The entry's text (its value).</summary>
        public override string ToString() { return Value == null ? string.Empty : System.Convert.ToString(Value); }

        public static implicit operator string(PickListItem item) { return item == null ? null : item.ToString(); }

        public static implicit operator PickListItem(string value) { return value == null ? null : new PickListItem(value); }
    }
}
