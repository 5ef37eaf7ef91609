// Stands in for SQL Server's YEAR(date).
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "YEAR", Arguments = 1, FuncType = FunctionType.Scalar)]
    internal class Year : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? d = SqlServerValues.Date(args[0]);
            return d.HasValue ? (object)(long)d.Value.Year : DBNull.Value;
        }
    }
}
