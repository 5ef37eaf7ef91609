// Part of the SQL Server dialect's stand-in (no type of the providers' own): dates as the reporting database holds
// them (text, yyyy-MM-dd HH:mm:ss), read and written by the registered SQL Server functions.
using System;
using System.Globalization;

namespace OleDbProviders.Functions
{
    internal static class SqlServerValues
    {
        internal const string DateFormat = "yyyy-MM-dd HH:mm:ss";

        internal static DateTime? Date(object value)
        {
            if (value == null || value is DBNull) return null;
            if (value is DateTime) return (DateTime)value;
            DateTime d;
            if (DateTime.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            return null;
        }

        internal static object Text(DateTime? date) { return date.HasValue ? (object)date.Value.ToString(DateFormat, CultureInfo.InvariantCulture) : DBNull.Value; }

        /// <summary>SQL Server's name of a date part (day, dd, d, month, mm, m, year, yy, yyyy, ...), in one form.</summary>
        internal static string Part(object part)
        {
            switch (Convert.ToString(part, CultureInfo.InvariantCulture).Trim().ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return "year";
                case "quarter": case "qq": case "q": return "quarter";
                case "month": case "mm": case "m": return "month";
                case "dayofyear": case "dy": case "y": return "dayofyear";
                case "day": case "dd": case "d": return "day";
                case "week": case "wk": case "ww": return "week";
                case "weekday": case "dw": case "w": return "weekday";
                case "hour": case "hh": return "hour";
                case "minute": case "mi": case "n": return "minute";
                case "second": case "ss": case "s": return "second";
                default: throw new ArgumentException("'" + part + "' is not a recognized datepart option.");
            }
        }
    }
}
