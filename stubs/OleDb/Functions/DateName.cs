// Stands in for SQL Server's DATENAME(datepart, date): month and weekday names, the other parts as numbers.
using System;
using System.Globalization;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "DATENAME", Arguments = 2, FuncType = FunctionType.Scalar)]
    internal class DateName : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? d = SqlServerValues.Date(args[1]);
            if (!d.HasValue) return DBNull.Value;
            string part = SqlServerValues.Part(args[0]);
            if (part == "month") return d.Value.ToString("MMMM", CultureInfo.InvariantCulture);
            if (part == "weekday") return d.Value.ToString("dddd", CultureInfo.InvariantCulture);
            return DatePart.Of(part, d.Value).ToString(CultureInfo.InvariantCulture);
        }
    }
}
