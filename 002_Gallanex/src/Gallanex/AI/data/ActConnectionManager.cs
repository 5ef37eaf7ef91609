/*
 * Runs SQL against the open ACT database through OLE DB and returns the rows as a DataTable. The
 * connection string is read from the ACT framework and kept in static fields for up to 600
 * seconds, guarded by one lock, so all callers share it. A query that fails with the permission
 * error is retried once, after the OLE DB pool is released and the string is read again.
 */
using System;

namespace Gallanex.AI.data
{
    public static class ActConnectionManager
    {
        // ════════════════════════════════════════════════════════════
        // CONFIGURATION
        // ════════════════════════════════════════════════════════════
        private const int TOKEN_LIFETIME_SECONDS = 600;  // Refresh after 10 min

        // ════════════════════════════════════════════════════════════
        // STATE (static, shared by all callers)
        // ════════════════════════════════════════════════════════════
        private static readonly object _lock = new object();
        /// <summary>
        /// This field and _lastRefresh are read and written only inside the lock in
        /// GetFreshConnection, so the pair stays consistent across threads.
        /// </summary>
        private static string _lastConnectionString = null;
        private static DateTime _lastRefresh = DateTime.MinValue;

        /// <summary>
        /// Reads the ACT_COLUMNS metadata for one column of a view. ISNULL gives a missing LENGTH
        /// the value 20 and a missing DECIMALPRECISION the value 0. The view name is upper-cased,
        /// and both values have their single quotes doubled before they go into the SQL text. A
        /// null Fieldname becomes an empty string, while a null TableName throws at ToUpper.
        /// </summary>
        public static System.Data.DataTable GetACTDataFieldByFunctionColumn(Act.UI.ActApplication hostApplication, string TableName, string Fieldname)
        {
            try
            {
                string sql = "SELECT ACTDATATYPE, DISPLAYNAME, ISNULL(LENGTH, 20) AS LENGTH, FUNCTIONCOLUMN, ISNULL(DECIMALPRECISION, 0) AS DECIMALPRECISION, PHYDATATYPE, PROVIDER_VIEWNAME FROM ACT_COLUMNS WHERE PROVIDER_VIEWNAME = '" + TableName.ToUpper().Replace("'", "''") + "' AND FUNCTIONCOLUMN = '" + (Fieldname ?? string.Empty).Replace("'", "''") + "' ORDER BY DISPLAYNAME";
                return ExecuteQuery(hostApplication, sql, TableName);
            }
            catch
            {
                throw;
            }
        }

        // ════════════════════════════════════════════════════════════
        // PUBLIC API
        // ════════════════════════════════════════════════════════════

        public static System.Data.DataTable ExecuteQuery(Act.UI.ActApplication hostApplication, string sql, string tableName, int timeout = 300)
        {
            try
            {
                // The catch filter runs before the stack unwinds, so other OleDbExceptions and
                // other exception types go straight to the caller. The retry is not wrapped, so a
                // second failure also reaches the caller.
                string connStr = GetFreshConnection(hostApplication);
                return ExecuteInternal(connStr, sql, tableName, timeout);
            }
            catch (System.Data.OleDb.OleDbException ex) when (IsPermissionError(ex))
            {
                // Permission error → reset session once, retry
                ResetActSession(hostApplication);
                string freshConnStr = GetFreshConnection(hostApplication, forceRefresh: true);
                return ExecuteInternal(freshConnStr, sql, tableName, timeout);
            }
        }

        /// Overload for an existing connection string
        public static System.Data.DataTable ExecuteQuery( string connStr, string sql, string tableName, int timeout = 300)
        {
            try
            {
                // Skips the cached connection string and the retry, so whatever ExecuteInternal
                // throws reaches the caller.
                return ExecuteInternal(connStr, sql, tableName, timeout);
            }
            catch
            {
                throw;
            }
        }

        // ════════════════════════════════════════════════════════════
        // INTERNAL
        // ════════════════════════════════════════════════════════════

        private static System.Data.DataTable ExecuteInternal(
            string connStr, string sql, string tableName, int timeout)
        {
            // Each call opens and disposes its own connection, and the using blocks close it even
            // when Fill throws.
            using (var conn = new System.Data.OleDb.OleDbConnection(connStr))
            using (var cmd = new System.Data.OleDb.OleDbCommand(sql, conn))
            using (var adapter = new System.Data.OleDb.OleDbDataAdapter(cmd))
            {
                // The timeout is in seconds; the default of 300 allows five minutes.
                cmd.CommandTimeout = timeout;
                // The returned DataTable carries tableName as its TableName.
                var result = new System.Data.DataTable(tableName);

                conn.Open();
                adapter.Fill(result);
                return result;
            }
        }

        // ════════════════════════════════════════════════════════════
        // CACHE MANAGEMENT
        // ════════════════════════════════════════════════════════════

        /// يرجع connection string جديدة لو انتهت المدة
        private static string GetFreshConnection(Act.UI.ActApplication hostApplication, bool forceRefresh = false)
        {
            lock (_lock)
            {
                // Reuse needs a cached string younger than 600 seconds: one refreshed 599 s ago is
                // returned, and one refreshed 600 s ago is read again. forceRefresh skips this
                // check.
                if (!forceRefresh &&
                    _lastConnectionString != null &&
                    (DateTime.Now - _lastRefresh).TotalSeconds < TOKEN_LIFETIME_SECONDS)
                {
                    return _lastConnectionString;
                }

                // اقرأ الـ connection string الجديدة من ACT
                var currentContact = hostApplication.ApplicationState.CurrentContact;
                var ctx = hostApplication.ActFramework;
                var baseConnStr = ctx.CurrentACTOLEDB2;

                string connStr = baseConnStr;
                // The check is case-sensitive, so a string keeps its own setting only if it
                // contains that exact key text; otherwise the fixed value is appended.
                if (!connStr.Contains("OLE DB Services"))
                    connStr += ";OLE DB Services=-2";

                _lastConnectionString = connStr;
                _lastRefresh = DateTime.Now;

                return connStr;
            }
        }

        /// Releases the OLE DB pool before a refresh
        private static void ResetActSession(Act.UI.ActApplication hostApplication)
        {
            // Blocks the calling thread for 300 ms. Any failure is ignored, so the retry in
            // ExecuteQuery still runs.
            try
            {
                // Read the current contact from ACT
                var currentContact = hostApplication.ApplicationState.CurrentContact;
                // تفريغ الـ OLE DB pool
                System.Data.OleDb.OleDbConnection.ReleaseObjectPool();
                // انتظار وجيز
                System.Threading.Thread.Sleep(300);
            }
            catch
            {
                // لو فشل الـ reset نكمل بدون ما نوقف
            }
        }

        /// <summary>
        /// The hex literal is larger than int.MaxValue, so unchecked is needed to read it as the
        /// negative HRESULT held in ErrorCode. The test also matches when the code appears only in
        /// the message text.
        /// </summary>
        private static bool IsPermissionError(System.Data.OleDb.OleDbException ex)
        {
            // OLE DB permission denied errors
            return ex.ErrorCode == unchecked((int)0x80040E09) ||
                   ex.Message.Contains("0x80040E09");
        }
    }
}
