// Stands in for Act.Framework.Database.FieldDescriptorAccess: which fields a query of the schema returns: all of
// them, or those the logged-on user may see (field security other than NoAccess).
namespace Act.Framework.Database
{
    public enum FieldDescriptorAccess
    {
        All = 0,
        Accessible = 1
    }
}
