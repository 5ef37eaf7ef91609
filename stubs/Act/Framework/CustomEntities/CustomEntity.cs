// Stands in for Act.Framework.CustomEntities.CustomEntity (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.CustomEntities
{
    public class CustomEntity
    {
    }
}
