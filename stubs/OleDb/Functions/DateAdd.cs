// Stands in for SQL Server's DATEADD(datepart, number, date).
using System;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "DATEADD", Arguments = 3, FuncType = FunctionType.Scalar)]
    internal class DateAdd : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime? d = SqlServerValues.Date(args[2]);
            if (!d.HasValue || args[1] == null || args[1] is DBNull) return DBNull.Value;
            double n = Convert.ToDouble(args[1]);
            DateTime v = d.Value;
            switch (SqlServerValues.Part(args[0]))
            {
                case "year": return SqlServerValues.Text(v.AddYears((int)n));
                case "quarter": return SqlServerValues.Text(v.AddMonths(3 * (int)n));
                case "month": return SqlServerValues.Text(v.AddMonths((int)n));
                case "week": return SqlServerValues.Text(v.AddDays(7 * (int)n));
                case "hour": return SqlServerValues.Text(v.AddHours((int)n));
                case "minute": return SqlServerValues.Text(v.AddMinutes((int)n));
                case "second": return SqlServerValues.Text(v.AddSeconds((int)n));
                default: return SqlServerValues.Text(v.AddDays((int)n));
            }
        }
    }
}
