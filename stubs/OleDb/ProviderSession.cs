// Part of the OLE DB providers' stand-in (no type of the providers' own): a session a provider opened for one
// connection, the database it answers from and the provider's SQL dialect.
using System;
using System.Data.Common;

namespace OleDbProviders
{
    public class ProviderSession : IDisposable
    {
        internal ProviderSession(string provider, DbConnection database, Func<string, string> translate)
        {
            Provider = provider;
            Database = database;
            Translate = translate;
        }

        /// <summary>The provider's name, as it reports errors (the connection string's Provider).</summary>
        public string Provider { get; private set; }

        /// <summary>The database the provider loaded for the session.</summary>
        internal DbConnection Database { get; private set; }

        /// <summary>The command text of the provider's dialect in the database's.</summary>
        internal Func<string, string> Translate { get; private set; }

        public void Dispose()
        {
            if (Database != null) Database.Dispose();
            Database = null;
        }
    }
}
