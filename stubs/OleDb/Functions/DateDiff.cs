// Stands in for SQL Server's DATEDIFF(datepart, start, end): the number of part boundaries crossed.
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "DATEDIFF", Arguments = 3, FuncType = FunctionType.Scalar)]
    internal class DateDiff : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? a = SqlServerValues.Date(args[1]), b = SqlServerValues.Date(args[2]);
            if (!a.HasValue || !b.HasValue) return DBNull.Value;
            DateTime s = a.Value, e = b.Value;
            switch (SqlServerValues.Part(args[0]))
            {
                case "year": return (long)(e.Year - s.Year);
                case "quarter": return (long)((e.Year - s.Year) * 4 + (e.Month - 1) / 3 - (s.Month - 1) / 3);
                case "month": return (long)((e.Year - s.Year) * 12 + e.Month - s.Month);
                case "week": return (long)Math.Floor((e.Date.AddDays(-(int)e.DayOfWeek) - s.Date.AddDays(-(int)s.DayOfWeek)).TotalDays / 7);
                case "hour": return (long)Math.Floor((new DateTime(e.Year, e.Month, e.Day, e.Hour, 0, 0) - new DateTime(s.Year, s.Month, s.Day, s.Hour, 0, 0)).TotalHours);
                case "minute": return (long)Math.Floor((new DateTime(e.Year, e.Month, e.Day, e.Hour, e.Minute, 0) - new DateTime(s.Year, s.Month, s.Day, s.Hour, s.Minute, 0)).TotalMinutes);
                case "second": return (long)Math.Floor((new DateTime(e.Year, e.Month, e.Day, e.Hour, e.Minute, e.Second) - new DateTime(s.Year, s.Month, s.Day, s.Hour, s.Minute, s.Second)).TotalSeconds);
                default: return (long)(e.Date - s.Date).TotalDays;
            }
        }
    }
}
