// Stands in for Act.Framework.MutableEntities.StringFormatAttribute: the input mask of a field.
namespace Act.Framework.MutableEntities
{
    public class StringFormatAttribute : System.Attribute
    {
        public StringFormatAttribute(string mask) { Mask = mask; }

        public string Mask { get; private set; }
    }
}
