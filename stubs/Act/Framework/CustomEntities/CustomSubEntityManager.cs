// Stands in for Act.Framework.CustomEntities.CustomSubEntityManager (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.CustomEntities
{
    public class CustomSubEntityManager<T>
    {
    }
}
