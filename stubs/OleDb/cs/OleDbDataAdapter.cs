// Stands in for System.Data.OleDb.OleDbDataAdapter (Mono's System.Data.OleDb is empty) in the C# parts: source linked
// into each project that names it; fills data sets through its OleDbCommand (ADO.NET's DbDataAdapter does the filling).
using System.Data.Common;

namespace System.Data.OleDb
{
    internal sealed class OleDbDataAdapter : DbDataAdapter
    {
        public OleDbDataAdapter() { }

        public OleDbDataAdapter(OleDbCommand selectCommand) { SelectCommand = selectCommand; }

        public new OleDbCommand SelectCommand
        {
            get { return (OleDbCommand)base.SelectCommand; }
            set { base.SelectCommand = value; }
        }
    }
}
