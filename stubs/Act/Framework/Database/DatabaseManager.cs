// Stands in for the manager behind ActFramework.Database: the lock a schema change takes on the
// database. A second lock while one is held fails, as in ACT!.
using System;

namespace Act.Framework.Database
{
    public class DatabaseManager
    {
        internal DatabaseManager() { }

        /// <summary>Why the database is locked, or null when it is not.</summary>
        public DatabaseLockReason? LockReason { get; private set; }

        public bool IsLocked { get { return LockReason.HasValue; } }

        public void LockDatabase(DatabaseLockReason reason)
        {
            if (IsLocked) throw new InvalidOperationException("The database is already locked (" + LockReason + ").");
            LockReason = reason;
        }

        public void UnlockDatabase() { LockReason = null; }
    }
}
