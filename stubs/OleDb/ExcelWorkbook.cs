// Stands in for the Microsoft ACE / Jet OLE DB providers opening an Excel workbook (Extended Properties=Excel ...):
// the workbook (Data Source) read through ExcelDataReader into an SQLite database in memory, each sheet a table named
// as Jet names it ([Sheet1$]); with HDR=Yes (the default) the first row names the columns, else (and for an empty
// name) they are F1, F2, ...; a column whose values are all numbers, dates or yes/no holds them as such, else text.
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using ExcelDataReader;
using Mono.Data.Sqlite;

namespace OleDbProviders
{
    internal static class ExcelWorkbook
    {
        internal static DbConnection Open(string provider, string file, string extendedProperties)
        {
            bool header = !Regex.IsMatch(extendedProperties ?? "", @"HDR\s*=\s*No", RegexOptions.IgnoreCase);
            var sheets = new List<KeyValuePair<string, List<object[]>>>();
            try
            {
                using (FileStream stream = File.Open(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                using (IExcelDataReader reader = ExcelReaderFactory.CreateReader(stream))
                    do
                    {
                        var rows = new List<object[]>();
                        while (reader.Read())
                        {
                            object[] row = new object[reader.FieldCount];
                            for (int i = 0; i < row.Length; i++) row[i] = reader.GetValue(i);
                            rows.Add(row);
                        }
                        sheets.Add(new KeyValuePair<string, List<object[]>>(reader.Name, rows));
                    } while (reader.NextResult());
            }
            catch (Exception e)
            {
                throw new ProviderException("The Microsoft Access database engine cannot open or read the file '" + file + "'. " + e.Message,
                    provider, ProviderException.Fail, 0, "", e);
            }
            SqliteConnection db = new SqliteConnection("Data Source=:memory:;DateTimeFormat=ISO8601");
            db.Open();
            foreach (var sheet in sheets) Load(db, sheet.Key + "$", sheet.Value, header);
            return db;
        }

        private static void Load(SqliteConnection db, string table, List<object[]> rows, bool header)
        {
            int width = rows.Count == 0 ? 1 : rows.Max(r => r.Length);
            var names = new List<string>();
            for (int i = 0; i < width; i++)
            {
                string name = header && rows.Count > 0 && i < rows[0].Length && rows[0][i] != null ? Convert.ToString(rows[0][i], CultureInfo.InvariantCulture).Trim() : "";
                if (name.Length == 0 || names.Contains(name, StringComparer.OrdinalIgnoreCase)) name = "F" + (i + 1);
                names.Add(name);
            }
            List<object[]> data = header && rows.Count > 0 ? rows.Skip(1).ToList() : rows;
            var types = new string[width];
            for (int i = 0; i < width; i++)
            {
                var values = data.Select(r => i < r.Length ? r[i] : null).Where(v => v != null && !(v is DBNull)).ToList();
                types[i] = values.Count == 0 ? "TEXT" : values.All(v => v is double || v is int || v is decimal) ? "DOUBLE"
                         : values.All(v => v is DateTime) ? "DATETIME" : values.All(v => v is bool) ? "BIT" : "TEXT";
            }
            using (SqliteCommand c = db.CreateCommand())
            {
                c.CommandText = "CREATE TABLE " + Quote(table) + " (" + string.Join(", ", names.Select((n, i) => Quote(n) + " " + types[i] + (types[i] == "TEXT" ? " COLLATE NOCASE" : ""))) + ")";
                c.ExecuteNonQuery();
            }
            using (SqliteTransaction tx = db.BeginTransaction())
            {
                foreach (object[] r in data)
                    using (SqliteCommand c = db.CreateCommand())
                    {
                        c.CommandText = "INSERT INTO " + Quote(table) + " VALUES (" + string.Join(", ", Enumerable.Repeat("?", width)) + ")";
                        for (int i = 0; i < width; i++)
                        {
                            object v = i < r.Length ? r[i] : null;
                            if (v is DateTime) v = ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
                            else if (v != null && types[i] == "TEXT") v = Convert.ToString(v, CultureInfo.InvariantCulture);
                            c.Parameters.Add(new SqliteParameter { Value = v ?? DBNull.Value });
                        }
                        c.ExecuteNonQuery();
                    }
                tx.Commit();
            }
        }

        private static string Quote(string name) { return "\"" + name.Replace("\"", "\"\"") + "\""; }
    }
}
