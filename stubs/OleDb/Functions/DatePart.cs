// Stands in for SQL Server's DATEPART(datepart, date) (and DATENAME's numeric parts).
using System;
using System.Globalization;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "DATEPART", Arguments = 2, FuncType = FunctionType.Scalar)]
    internal class DatePart : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? d = SqlServerValues.Date(args[1]);
            if (!d.HasValue) return DBNull.Value;
            return (long)Of(SqlServerValues.Part(args[0]), d.Value);
        }

        internal static int Of(string part, DateTime v)
        {
            switch (part)
            {
                case "year": return v.Year;
                case "quarter": return (v.Month - 1) / 3 + 1;
                case "month": return v.Month;
                case "dayofyear": return v.DayOfYear;
                case "week": return CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(v, CalendarWeekRule.FirstDay, DayOfWeek.Sunday);
                case "weekday": return (int)v.DayOfWeek + 1;
                case "hour": return v.Hour;
                case "minute": return v.Minute;
                case "second": return v.Second;
                default: return v.Day;
            }
        }
    }
}
