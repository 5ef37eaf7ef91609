// Stands in for Act.Framework.Users.Status (outside code that can't be had): whether a user may log on.
namespace Act.Framework.Users
{
    public enum Status
    {
        Active,
        Inactive,
        /// <summary>The name other versions give Active.</summary>
        Enabled = Active
    }
}
