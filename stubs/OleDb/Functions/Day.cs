// Stands in for SQL Server's DAY(date).
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "DAY", Arguments = 1, FuncType = FunctionType.Scalar)]
    internal class Day : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? d = SqlServerValues.Date(args[0]);
            return d.HasValue ? (object)(long)d.Value.Day : DBNull.Value;
        }
    }
}
