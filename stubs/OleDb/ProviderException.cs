// Stands in for the error an OLE DB provider reports (IErrorInfo: its description, the provider's name as
// source, the native error and SQLSTATE, and the HRESULT). The System.Data.OleDb classes (vb/, cs/) turn it
// into an OleDbException of their project.
using System;
using System.Data.Common;

namespace OleDbProviders
{
    [Serializable]
    public class ProviderException : DbException
    {
        /// <summary>DB_E_ERRORSINCOMMAND: the command text could not be run.</summary>
        public const int ErrorsInCommand = unchecked((int)0x80040E14);
        /// <summary>E_FAIL: the provider could not open the data source.</summary>
        public const int Fail = unchecked((int)0x80004005);
        /// <summary>REGDB_E_CLASSNOTREG: no provider of that name.</summary>
        public const int ClassNotRegistered = unchecked((int)0x80040154);

        public ProviderException(string message, string source, int hresult, int nativeError, string sqlState, Exception inner)
            : base(message, inner)
        {
            Source = source;
            HResult = hresult;
            NativeError = nativeError;
            SQLState = sqlState ?? "";
        }

        public int NativeError { get; private set; }

        public string SQLState { get; private set; }
    }
}
