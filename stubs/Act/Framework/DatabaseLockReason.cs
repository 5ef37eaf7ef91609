// Stands in for Act.Framework.DatabaseLockReason: why the database is locked for a schema change; the
// members are the names the project's code uses.
namespace Act.Framework
{
    public enum DatabaseLockReason
    {
        User,
        TableChanges,
        ModifyingFieldSecurity,
        SystemChanges,
        SchemaChange,
        Toolkit,
        FieldChange,
        UserLocked,
        Administrative,
        EditSchema,
        FieldConfiguration,
        CustomEntitySave,
        CustomerDataAdmin,
        SchemaModification,
        Schema,
        Update,
        DatabaseMaintenance,
        HostServer,
        Other,
        UserChanges,
        EntityAdministration,
        Configuration,
        Write,
        Modify,
        DatabaseSchemaUpdate,
        SecurityConfiguration,
        Administration,
        CustomEntityStructure
    }
}
