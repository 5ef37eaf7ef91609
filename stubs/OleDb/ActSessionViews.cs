// Stands in for the views of ACT!'s OLE DB reporting provider that depend on the session's log-on (ACTOLEDB2.1,
// User ID of the connection string): MY_RECORD (the logged-on user's own contact record), the USER view's columns
// (USERID as the user's contact, as the add-ons join it to MY_RECORD.CONTACTID; LOGIN, ROLE_NAME, STATUS,
// STATUSNUM), ACT_DATABASE_CONFIG (the database's settings: its file's location) and the private flag of histories
// and notes (PRIVATE: Yes for those private to another user, the ones ACT!'s framework keeps from the user; No for
// those he made). A user the database doesn't know is refused, as ACT!'s provider refuses a log-on.
using System;
using System.Data.Common;

namespace OleDbProviders
{
    internal static class ActSessionViews
    {
        private static void Run(DbConnection db, string sql, params object[] values) { ActDatabase.Run(db, sql, values); }

        private static object Scalar(DbConnection db, string sql, params object[] values)
        {
            using (DbCommand c = ActDatabase.Command(db, sql, values)) return c.ExecuteScalar();
        }

        internal static DbConnection Create(string provider, DbConnection db, string dataFile, string userName)
        {
            Run(db, "CREATE TABLE ACT_DATABASE_CONFIG (DISPLAYNAME TEXT COLLATE NOCASE, CONFIGVALUE TEXT COLLATE NOCASE)");
            Run(db, "INSERT INTO ACT_DATABASE_CONFIG VALUES (?, ?)", "Database File Location", System.IO.Path.GetFullPath(dataFile));
            if (Convert.ToInt64(Scalar(db, "SELECT COUNT(*) FROM sqlite_master WHERE name = 'USER'")) == 0) return db;
            foreach (string column in new[] { "LOGIN", "ROLE_NAME", "STATUS" }) Run(db, "ALTER TABLE \"USER\" ADD COLUMN " + column + " TEXT COLLATE NOCASE");
            Run(db, "ALTER TABLE \"USER\" ADD COLUMN STATUSNUM NUMERIC");
            Run(db, "UPDATE \"USER\" SET USERID = CONTACTID, LOGIN = NAME, ROLE_NAME = ROLE, STATUS = 'Enabled', STATUSNUM = 0");
            if (!string.IsNullOrEmpty(userName) && Convert.ToInt64(Scalar(db, "SELECT COUNT(*) FROM \"USER\" WHERE NAME = ?", userName)) == 0)
            {
                db.Dispose();
                throw new ProviderException("Login failed for user '" + userName + "'.", provider, ProviderException.Fail, 0, "28000", null);
            }
            Run(db, "CREATE TABLE MY_RECORD AS SELECT CONTACT.* FROM CONTACT WHERE CONTACTID IN (SELECT CONTACTID FROM \"USER\" WHERE NAME = ?)", userName ?? "");
            foreach (string table in new[] { "HISTORY", "NOTE" }) Run(db, "UPDATE " + table + " SET PRIVATE = 'No' WHERE RECORD_CREATOR = ?", userName ?? "");
            return db;
        }
    }
}
