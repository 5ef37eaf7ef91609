// Stands in for Act.Framework.Database.FieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Database
{
    public class FieldDescriptor
    {
        /// <summary>The attributes of a field.</summary>
        public class FieldDescriptorAttributeCollection
        {
        }
    }
}
