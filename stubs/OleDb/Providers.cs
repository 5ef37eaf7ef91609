// Stands in for the OLE DB providers the add-ons' connection strings name (OLE DB's service components pick one by
// its Provider): ACT!'s reporting provider (ACTOLEDB2.1, ACTOLEDB2, ACTOLEDB.2) over the ACT! stand-in's data file, and
// Microsoft's ACE / Jet providers over an Excel workbook. Another provider is not registered here, as on a machine without it.
using System;
using System.Data;
using System.Data.Common;
using System.Linq;
using Mono.Data.Sqlite;

namespace OleDbProviders
{
    public static class Providers
    {
        private static readonly Guid TablesRowset = new Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d");
        private static readonly object registering = new object();
        private static bool registered;

        /// <summary>SQL Server's functions the dialect leaves to SQLite, once per process.</summary>
        private static void RegisterFunctions()
        {
            lock (registering)
            {
                if (registered) return;
                foreach (Type t in typeof(Providers).Assembly.GetTypes().Where(t => t.IsSubclassOf(typeof(SqliteFunction))))
                    SqliteFunction.RegisterFunction(t);
                registered = true;
            }
        }

        /// <summary>A session of the provider the connection string names, on its data source.</summary>
        public static ProviderSession Open(string connectionString)
        {
            DbConnectionStringBuilder b = new DbConnectionStringBuilder();
            try { b.ConnectionString = connectionString; }
            catch (ArgumentException e)
            {
                throw new ArgumentException("Format of the initialization string does not conform to specification starting at index 0.", e);
            }
            object value;
            string provider = b.TryGetValue("Provider", out value) ? Convert.ToString(value).Trim() : "";
            string source = b.TryGetValue("Data Source", out value) ? Convert.ToString(value).Trim() : "";
            if (provider.Length == 0)
                throw new ArgumentException("An OLE DB Provider was not specified in the ConnectionString.  An example would be, 'Provider=SQLOLEDB;'.");
            switch (provider.ToUpperInvariant())
            {
                case "ACTOLEDB2.1":
                case "ACTOLEDB2":
                case "ACTOLEDB.2":
                    RegisterFunctions();
                    return new ProviderSession(provider, ActSessionViews.Create(provider, ActDatabase.Open(provider, source), source, b.TryGetValue("User ID", out value) ? Convert.ToString(value).Trim() : ""), SqlServerDialect.Translate);
                default:
                    string extended = b.TryGetValue("Extended Properties", out value) ? Convert.ToString(value) : "";
                    if ((provider.StartsWith("Microsoft.ACE.OLEDB", StringComparison.OrdinalIgnoreCase) || provider.StartsWith("Microsoft.Jet.OLEDB", StringComparison.OrdinalIgnoreCase))
                        && extended.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0)
                    {
                        RegisterFunctions();
                        return new ProviderSession(provider, ExcelWorkbook.Open(provider, source, extended), SqlServerDialect.Translate);
                    }
                    throw new InvalidOperationException("The '" + provider + "' provider is not registered on the local machine.");
            }
        }

        /// <summary>A schema rowset of the session: Tables (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE), restricted by name (third) and type (fourth).</summary>
        public static DataTable Schema(ProviderSession session, Guid schema, object[] restrictions)
        {
            if (schema != TablesRowset)
                throw new ProviderException("The provider does not support the schema rowset " + schema.ToString("B") + ".", session.Provider, unchecked((int)0x80040E53), 0, "", null);
            DataTable t = new DataTable("Tables");
            t.Columns.Add("TABLE_CATALOG"); t.Columns.Add("TABLE_SCHEMA"); t.Columns.Add("TABLE_NAME"); t.Columns.Add("TABLE_TYPE");
            using (DbCommand c = session.Database.CreateCommand())
            {
                c.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') ORDER BY name";
                using (DbDataReader r = c.ExecuteReader())
                    while (r.Read())
                    {
                        string name = r.GetString(0), type = r.GetString(1) == "view" ? "VIEW" : "TABLE";
                        if (restrictions != null && restrictions.Length > 2 && restrictions[2] != null && !string.Equals(Convert.ToString(restrictions[2]), name, StringComparison.OrdinalIgnoreCase)) continue;
                        if (restrictions != null && restrictions.Length > 3 && restrictions[3] != null && !string.Equals(Convert.ToString(restrictions[3]), type, StringComparison.OrdinalIgnoreCase)) continue;
                        t.Rows.Add(null, null, name, type);
                    }
            }
            return t;
        }
    }
}
