// Stands in for SQL Server's GETDATE(): the local date and time.
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "GETDATE", Arguments = 0, FuncType = FunctionType.Scalar)]
    internal class GetDate : SqliteFunction
    {
        public override object Invoke(object[] args) { return SqlServerValues.Text(DateTime.Now); }
    }
}
