// Stands in for Act.Shared.Collections.DataList.DataDescriptorCollection (outside code that can't be had): the type that the project's declarations name.
namespace Act.Shared.Collections.DataList
{
    public class DataDescriptorCollection
    {
    }
}
