// Stands in for Act.Framework.MutableEntities.MutableEntityFieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.MutableEntities
{
    public class MutableEntityFieldDescriptor
    {
    }
}
