// Stands in for Act.Framework.Database.DatabaseBackupType: what a backup holds (the database with its supplemental
// files, or the database alone).
namespace Act.Framework.Database
{
    public enum DatabaseBackupType
    {
        Full = 0,
        DatabaseOnly = 1,
        // The name callers also use for a backup of everything (as Full).
        All = Full
    }
}
