// Stands in for Act.Framework.Database.MaskAttribute: the input mask of a field, as set on a field being defined.
namespace Act.Framework.Database
{
    public class MaskAttribute : System.Attribute
    {
        public MaskAttribute(string mask) { Mask = mask; }

        public string Mask { get; private set; }
    }
}
