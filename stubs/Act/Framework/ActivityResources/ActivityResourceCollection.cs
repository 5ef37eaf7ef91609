// Stands in for Act.Framework.ActivityResources.ActivityResourceCollection (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.ActivityResources
{
    public class ActivityResourceCollection
    {
    }
}
