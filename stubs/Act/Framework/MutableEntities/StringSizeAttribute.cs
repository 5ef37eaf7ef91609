// Stands in for Act.Framework.MutableEntities.StringSizeAttribute: the most characters a text field holds.
namespace Act.Framework.MutableEntities
{
    public class StringSizeAttribute : System.Attribute
    {
        public StringSizeAttribute(int size) { Size = size; }

        public int Size { get; private set; }
    }
}
