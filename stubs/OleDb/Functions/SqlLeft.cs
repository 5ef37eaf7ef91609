// Stands in for SQL Server's LEFT(text, n) (SQLite's LEFT is the join keyword; the dialect names it SQLLEFT).
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "SQLLEFT", Arguments = 2, FuncType = FunctionType.Scalar)]
    internal class SqlLeft : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            if (args[0] == null || args[0] is DBNull || args[1] == null || args[1] is DBNull) return DBNull.Value;
            string s = Convert.ToString(args[0]);
            int n = Math.Max(0, Convert.ToInt32(args[1]));
            return n >= s.Length ? s : s.Substring(0, n);
        }
    }
}
