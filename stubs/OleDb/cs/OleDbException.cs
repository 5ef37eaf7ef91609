// Stands in for System.Data.OleDb.OleDbException (Mono's System.Data.OleDb is empty) in the C# parts: source linked
// into each project that names it; carries the error the OLE DB providers' stand-in (stubs/OleDb) reports.
using System.Runtime.InteropServices;

namespace System.Data.OleDb
{
    [Serializable]
    internal sealed class OleDbException : ExternalException
    {
        internal OleDbException(OleDbProviders.ProviderException e) : base(e.Message, e.HResult) { Source = e.Source; }
    }
}
