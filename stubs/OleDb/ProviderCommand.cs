// Stands in for the work of System.Data.OleDb.OleDbCommand (Mono's is empty): runs its text on the provider session
// of its connection, in the provider's dialect, with its parameters (positional, '?'). The OleDbCommand class linked
// into each project derives from it; errors come back as that project's OleDbException.
using System;
using System.Data;
using System.Data.Common;

namespace OleDbProviders
{
    public abstract class ProviderCommand : DbCommand
    {
        private string commandText = "";
        private int commandTimeout = 30;
        private ProviderConnection connection;
        private readonly ProviderParameterCollection parameters = new ProviderParameterCollection();

        protected ProviderCommand() { }

        /// <summary>The reader of the caller's OLE DB classes over the provider's rows.</summary>
        protected abstract ProviderDataReader CreateReader(DbDataReader rows, ProviderConnection closeWithReader);

        public override string CommandText { get { return commandText; } set { commandText = value ?? ""; } }

        public override int CommandTimeout
        {
            get { return commandTimeout; }
            set
            {
                if (value < 0) throw new ArgumentException("Invalid CommandTimeout value " + value + "; the value must be >= 0.");
                commandTimeout = value;
            }
        }

        public override CommandType CommandType { get; set; } = CommandType.Text;

        public override bool DesignTimeVisible { get; set; } = true;

        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;

        protected override DbConnection DbConnection
        {
            get { return connection; }
            set
            {
                if (value != null && !(value is ProviderConnection))
                    throw new ArgumentException("The connection is not an OleDbConnection.");
                connection = (ProviderConnection)value;
            }
        }

        protected override DbParameterCollection DbParameterCollection { get { return parameters; } }

        protected override DbTransaction DbTransaction { get; set; }

        public override void Cancel() { }

        public override void Prepare() { }

        protected override DbParameter CreateDbParameter() { return new ProviderParameter(); }

        /// <summary>The database command of the provider session that runs this command.</summary>
        private DbCommand Start(string method)
        {
            if (connection == null)
                throw new InvalidOperationException(method + ": Connection property has not been initialized.");
            ProviderSession session = connection.Session;
            if (session == null)
                throw new InvalidOperationException(method + " requires an open and available Connection. The connection's current state is closed.");
            if (commandText.Trim().Length == 0)
                throw new InvalidOperationException(method + ": CommandText property has not been initialized");
            DbCommand c = session.Database.CreateCommand();
            try
            {
                c.CommandText = CommandType == CommandType.TableDirect ? "SELECT * FROM [" + commandText + "]" : session.Translate(commandText);
                foreach (DbParameter p in parameters)
                {
                    DbParameter q = c.CreateParameter();
                    q.Value = p.Value ?? DBNull.Value;
                    c.Parameters.Add(q);
                }
            }
            catch (ProviderException e) { c.Dispose(); throw connection.Error(e); }
            return c;
        }

        /// <summary>The provider's error for an error of the database under it.</summary>
        private Exception Failed(Exception e)
        {
            if (e is ProviderException) return connection.Error((ProviderException)e);
            string message = e.Message;
            int nl = message.IndexOf('\n');
            if (message.StartsWith("SQLite error", StringComparison.OrdinalIgnoreCase) && nl >= 0) message = message.Substring(nl + 1).Trim();
            return connection.Error(new ProviderException(message, connection.Session == null ? connection.Provider : connection.Session.Provider,
                ProviderException.ErrorsInCommand, 0, "42000", e));
        }

        public override int ExecuteNonQuery()
        {
            using (DbCommand c = Start("ExecuteNonQuery"))
            {
                try { return c.ExecuteNonQuery(); }
                catch (DbException e) { throw Failed(e); }
            }
        }

        public override object ExecuteScalar()
        {
            using (DbCommand c = Start("ExecuteScalar"))
            {
                try { return c.ExecuteScalar(); }
                catch (DbException e) { throw Failed(e); }
            }
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            DbCommand c = Start("ExecuteReader");
            try
            {
                DbDataReader rows = c.ExecuteReader(behavior & ~CommandBehavior.CloseConnection);
                return CreateReader(rows, (behavior & CommandBehavior.CloseConnection) != 0 ? connection : null);
            }
            catch (DbException e) { c.Dispose(); throw Failed(e); }
        }
    }
}
