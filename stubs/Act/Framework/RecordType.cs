// Stands in for Act.Framework.RecordType (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework
{
    public class RecordType
    {
    }
}
