// Stands in for Act.Framework.MutableEntities.DefaultFieldValueAttribute (outside code that can't be had): the
// value a new record's field starts with.
namespace Act.Framework.MutableEntities
{
    public class DefaultFieldValueAttribute : System.Attribute
    {
        public DefaultFieldValueAttribute(string defaultValue) { DefaultValue = defaultValue; }

        public string DefaultValue { get; private set; }
    }
}
