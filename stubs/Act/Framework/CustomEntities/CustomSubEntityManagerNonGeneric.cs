// Stands in for Act.Framework.CustomEntities.CustomSubEntityManager, the non-generic type of that name
// (outside code that can't be had): the project's files import it by name (Imports ...CustomSubEntityManager).
namespace Act.Framework.CustomEntities
{
    public class CustomSubEntityManager
    {
    }
}
