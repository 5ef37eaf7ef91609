// Stands in for Act.Framework.Database.FieldSecurityPermissionEnum: where a user's or team's access to a field
// comes from (the field's default, the team's or the user's own setting).
namespace Act.Framework.Database
{
    public enum FieldSecurityPermissionEnum
    {
        DefaultPermission,
        TeamPermission,
        UserPermission,
        Sys
    }
}
