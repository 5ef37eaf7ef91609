// Stands in for Act.Framework.Database.FieldSecurityAccessEnum: what a user or team may do with a field.
namespace Act.Framework.Database
{
    public enum FieldSecurityAccessEnum
    {
        NoAccess,
        ReadOnly,
        FullAccess
    }
}
