// Stands in for Act.Framework.IUser (outside code that can't be had): a user of the database as callers hold it
// (Users.User is one): its role.
namespace Act.Framework
{
    public interface IUser
    {
        Act.Framework.Roles.Role Role { get; }
    }
}
