// Stands in for System.Data.OleDb.OleDbCommand (Mono's System.Data.OleDb is empty) in the C# parts: source linked
// into each project that names it; the OLE DB providers' stand-in (stubs/OleDb) runs the command.
using System.Data.Common;

namespace System.Data.OleDb
{
    internal sealed class OleDbCommand : OleDbProviders.ProviderCommand
    {
        public OleDbCommand() { }

        public OleDbCommand(string cmdText) { CommandText = cmdText; }

        public OleDbCommand(string cmdText, OleDbConnection connection) { CommandText = cmdText; Connection = connection; }

        public new OleDbConnection Connection
        {
            get { return (OleDbConnection)base.Connection; }
            set { base.Connection = value; }
        }

        public new OleDbDataReader ExecuteReader() { return (OleDbDataReader)base.ExecuteReader(); }

        public new OleDbDataReader ExecuteReader(CommandBehavior behavior) { return (OleDbDataReader)base.ExecuteReader(behavior); }

        protected override OleDbProviders.ProviderDataReader CreateReader(DbDataReader rows, OleDbProviders.ProviderConnection closeWithReader)
        {
            return new OleDbDataReader(rows, closeWithReader);
        }
    }
}
