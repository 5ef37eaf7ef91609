// Stands in for Act.Framework.MutableEntities.AllowEmptyFieldAttribute: whether a field may be left empty.
namespace Act.Framework.MutableEntities
{
    public class AllowEmptyFieldAttribute : System.Attribute
    {
        public AllowEmptyFieldAttribute(bool allowEmpty) { AllowEmpty = allowEmpty; }

        public bool AllowEmpty { get; private set; }
    }
}
