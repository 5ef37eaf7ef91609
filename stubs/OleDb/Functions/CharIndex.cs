// Stands in for SQL Server's CHARINDEX(find, text[, start]): the 1-based position of find in text, 0 if absent.
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "CHARINDEX", Arguments = -1, FuncType = FunctionType.Scalar)]
    internal class CharIndex : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            if (args.Length < 2 || args[0] == null || args[0] is DBNull || args[1] == null || args[1] is DBNull) return DBNull.Value;
            string find = Convert.ToString(args[0]), text = Convert.ToString(args[1]);
            int start = args.Length > 2 && args[2] != null && !(args[2] is DBNull) ? Math.Max(1, Convert.ToInt32(args[2])) : 1;
            if (start > text.Length) return 0L;
            return (long)(text.IndexOf(find, start - 1, StringComparison.OrdinalIgnoreCase) + 1);
        }
    }
}
