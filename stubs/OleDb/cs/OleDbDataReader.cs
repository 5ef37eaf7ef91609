// Stands in for System.Data.OleDb.OleDbDataReader (Mono's System.Data.OleDb is empty) in the C# parts: source linked
// into each project that names it; the rows come from the OLE DB providers' stand-in (stubs/OleDb).
using System.Data.Common;

namespace System.Data.OleDb
{
    internal sealed class OleDbDataReader : OleDbProviders.ProviderDataReader
    {
        internal OleDbDataReader(DbDataReader rows, OleDbProviders.ProviderConnection closeWithReader) : base(rows, closeWithReader) { }
    }
}
