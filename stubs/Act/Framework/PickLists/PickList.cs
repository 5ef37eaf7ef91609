// Stands in for Act.Framework.PickLists.PickList (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.PickLists
{
    public class PickList
    {
    }
}
