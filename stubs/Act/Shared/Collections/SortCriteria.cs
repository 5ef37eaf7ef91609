// Stands in for Act.Shared.Collections.SortCriteria (outside code that can't be had): the type that the project's declarations name.
namespace Act.Shared.Collections
{
    public class SortCriteria
    {
    }
}
