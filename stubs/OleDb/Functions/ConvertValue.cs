// Stands in for SQL Server's CONVERT(type, value[, style]) (the type reaches it as a string): to text (dates in
// the style's format), to a date, a number or a bit.
using System;
using System.Globalization;
using Mono.Data.Sqlite;

namespace OleDbProviders.Functions
{
    [SqliteFunction(Name = "CONVERT", Arguments = -1, FuncType = FunctionType.Scalar)]
    internal class ConvertValue : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            if (args.Length < 2) throw new ArgumentException("CONVERT takes a type and a value.");
            object value = args[1];
            if (value == null || value is DBNull) return DBNull.Value;
            string type = Convert.ToString(args[0], CultureInfo.InvariantCulture).ToLowerInvariant();
            int paren = type.IndexOf('(');
            string name = (paren < 0 ? type : type.Substring(0, paren)).Trim();
            int style = args.Length > 2 && args[2] != null && !(args[2] is DBNull) ? Convert.ToInt32(args[2]) : -1;
            switch (name)
            {
                case "varchar": case "nvarchar": case "char": case "nchar": case "text": case "ntext":
                    DateTime? d = style >= 0 ? SqlServerValues.Date(value) : null;
                    string s = d.HasValue ? Format(d.Value, style) : Convert.ToString(value, CultureInfo.InvariantCulture);
                    int length;
                    if (paren > 0 && int.TryParse(type.Substring(paren + 1).TrimEnd(')', ' '), out length) && s.Length > length) s = s.Substring(0, length);
                    return s;
                case "datetime": case "smalldatetime": case "datetime2":
                    return SqlServerValues.Text(SqlServerValues.Date(value));
                case "date":
                    DateTime? day = SqlServerValues.Date(value);
                    return SqlServerValues.Text(day.HasValue ? day.Value.Date : (DateTime?)null);
                case "int": case "bigint": case "smallint": case "tinyint":
                    return (long)Convert.ToDouble(value, CultureInfo.InvariantCulture);
                case "decimal": case "numeric": case "float": case "real": case "money":
                    return Convert.ToDouble(value, CultureInfo.InvariantCulture);
                case "bit":
                    return Convert.ToDouble(value, CultureInfo.InvariantCulture) != 0 ? 1L : 0L;
                default:
                    return Convert.ToString(value, CultureInfo.InvariantCulture);
            }
        }

        /// <summary>A date in one of SQL Server's CONVERT styles.</summary>
        private static string Format(DateTime d, int style)
        {
            string f;
            switch (style)
            {
                case 1: f = "MM/dd/yy"; break;
                case 101: f = "MM/dd/yyyy"; break;
                case 3: f = "dd/MM/yy"; break;
                case 103: f = "dd/MM/yyyy"; break;
                case 104: f = "dd.MM.yyyy"; break;
                case 105: f = "dd-MM-yyyy"; break;
                case 110: f = "MM-dd-yyyy"; break;
                case 111: f = "yyyy/MM/dd"; break;
                case 112: f = "yyyyMMdd"; break;
                case 8: case 108: f = "HH:mm:ss"; break;
                case 20: case 120: f = "yyyy-MM-dd HH:mm:ss"; break;
                case 21: case 121: case 126: f = "yyyy-MM-dd HH:mm:ss.fff"; break;
                default: f = "MMM d yyyy h:mmtt"; break;
            }
            return d.ToString(f, CultureInfo.InvariantCulture);
        }
    }
}
