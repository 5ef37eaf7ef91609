// Stands in for the type of CustomEntityDescriptor.EntityType: whether a custom table stands on its own or
// is a sub-table of the main records (contacts, companies, groups, opportunities).
namespace Act.Framework.CustomEntities
{
    public enum CustomEntityType
    {
        CustomEntity,
        CustomSubEntity
    }
}
