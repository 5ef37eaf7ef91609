// Stands in for Act.Framework.Groups.GroupFieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Groups
{
    public class GroupFieldDescriptor
    {
    }
}
