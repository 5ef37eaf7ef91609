// Stands in for Act.Framework.Database.LengthAttribute (outside code that can't be had): a field's length.
namespace Act.Framework.Database
{
    public class LengthAttribute : System.Attribute
    {
        public LengthAttribute(int length) { Length = length; }

        public int Length { get; private set; }
    }
}
