// Stands in for SQL Server's MONTH(date).
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "MONTH", Arguments = 1, FuncType = FunctionType.Scalar)]
    internal class Month : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? d = SqlServerValues.Date(args[0]);
            return d.HasValue ? (object)(long)d.Value.Month : DBNull.Value;
        }
    }
}
