// Stands in for the work of System.Data.OleDb.OleDbConnection (Mono's is empty): a connection to the provider the
// connection string names, opened through Providers. The OleDbConnection class linked into each project (vb/, cs/)
// derives from it and turns the provider's errors into its project's OleDbException. Closing (also from the
// finalizer) never throws.
using System;
using System.Data;
using System.Data.Common;

namespace OleDbProviders
{
    public abstract class ProviderConnection : DbConnection
    {
        private string connectionString = "";
        private ProviderSession session;

        protected ProviderConnection() { }

        protected ProviderConnection(string connectionString) { this.connectionString = connectionString ?? ""; }

        /// <summary>The exception of the caller's OLE DB classes that carries the provider's error.</summary>
        protected abstract Exception ProviderError(ProviderException error);

        internal Exception Error(ProviderException error) { return ProviderError(error); }

        public override string ConnectionString
        {
            get { return connectionString; }
            set
            {
                if (session != null)
                    throw new InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.");
                connectionString = value ?? "";
            }
        }

        private string Value(string key)
        {
            DbConnectionStringBuilder b = new DbConnectionStringBuilder();
            try { b.ConnectionString = connectionString; } catch (ArgumentException) { return ""; }
            object v;
            return b.TryGetValue(key, out v) ? Convert.ToString(v) : "";
        }

        public override string Database { get { return Value("Initial Catalog"); } }

        public override string DataSource { get { return Value("Data Source"); } }

        /// <summary>The provider named by the connection string.</summary>
        public string Provider { get { return Value("Provider"); } }

        public override int ConnectionTimeout
        {
            get { int t; return int.TryParse(Value("Connect Timeout"), out t) ? t : 15; }
        }

        public override string ServerVersion
        {
            get
            {
                if (session == null) throw new InvalidOperationException("Invalid operation. The connection is closed.");
                return session.Database.ServerVersion;
            }
        }

        public override ConnectionState State { get { return session == null ? ConnectionState.Closed : ConnectionState.Open; } }

        /// <summary>The provider's session of the open connection (null while closed).</summary>
        internal ProviderSession Session { get { return session; } }

        public override void Open()
        {
            if (session != null)
                throw new InvalidOperationException("The connection was not closed. The connection's current state is open.");
            if (connectionString.Length == 0)
                throw new InvalidOperationException("The ConnectionString property has not been initialized.");
            try { session = Providers.Open(connectionString); }
            catch (ProviderException e) { throw ProviderError(e); }
            OnStateChange(new StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open));
        }

        public override void Close()
        {
            if (session == null) return;
            try { session.Dispose(); } catch (Exception) { }
            session = null;
            OnStateChange(new StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed));
        }

        public override void ChangeDatabase(string databaseName)
        {
            throw new NotSupportedException("The provider does not support changing the database.");
        }

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            throw new NotSupportedException("The provider does not support transactions.");
        }

        /// <summary>The schema rowset the Guid names (OleDbSchemaGuid): Tables lists the tables and views.</summary>
        public DataTable GetSchemaRowset(Guid schema, object[] restrictions)
        {
            if (session == null) throw new InvalidOperationException("Invalid operation. The connection is closed.");
            try { return Providers.Schema(session, schema, restrictions); }
            catch (ProviderException e) { throw ProviderError(e); }
        }

        protected override void Dispose(bool disposing)
        {
            // From Dispose or the finalizer: a closed provider session, never an exception.
            try { if (disposing) Close(); }
            catch (Exception) { }
            base.Dispose(disposing);
        }
    }
}
