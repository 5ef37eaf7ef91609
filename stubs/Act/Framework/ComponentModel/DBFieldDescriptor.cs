// Stands in for Act.Framework.ComponentModel.DBFieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.ComponentModel
{
    public class DBFieldDescriptor
    {
    }
}
