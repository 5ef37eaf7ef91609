// Stands in for Act.Framework.Database.FieldSecurityAccessListItem (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Database
{
    public class FieldSecurityAccessListItem
    {
    }
}
