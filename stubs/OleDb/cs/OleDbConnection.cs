// Stands in for System.Data.OleDb.OleDbConnection (Mono's System.Data.OleDb is empty) in the C# parts: source linked
// into each project that names it (UseOleDbStandIn, Directory.Build.targets); the OLE DB providers' stand-in
// (stubs/OleDb) does the work.
using System;
using System.Data.Common;

namespace System.Data.OleDb
{
    internal sealed class OleDbConnection : OleDbProviders.ProviderConnection
    {
        public OleDbConnection() { }

        public OleDbConnection(string connectionString) : base(connectionString) { }

        protected override Exception ProviderError(OleDbProviders.ProviderException e) { return new OleDbException(e); }

        protected override DbCommand CreateDbCommand() { return CreateCommand(); }

        public new OleDbCommand CreateCommand() { return new OleDbCommand(string.Empty, this); }

        /// <summary>The providers' stand-in keeps no pool of sessions.</summary>
        public static void ReleaseObjectPool() { }
    }
}
