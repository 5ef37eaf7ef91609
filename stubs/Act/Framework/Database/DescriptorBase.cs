// Stands in for Act.Framework.Database.DescriptorBase: the common base of ACT!'s descriptors of fields (the field
// descriptors of every table derive from it through DBFieldDescriptor).
namespace Act.Framework.Database
{
    public abstract class DescriptorBase : System.ComponentModel.PropertyDescriptor
    {
        protected DescriptorBase(string name, System.Attribute[] attributes) : base(name, attributes) { }
    }
}
