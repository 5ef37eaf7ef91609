/*
 * Writes a DataTable as delimited text, either to a file path or to a caller's open stream. Both
 * overloads write an optional header row of column names, then one line per data row. Each field
 * is formatted by FormatValue and then wrapped by QuoteIfNeeded. Unless the caller passes other
 * values, they use UTF-8, the invariant culture and the platform newline.
 */
using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Text;


public static class DataTableCsvExtensions
{
	public static void SaveAsCsv(this DataTable table, string path, bool includeHeaders = true, char delimiter = ',', char quote = '"', bool includeBom = true, Encoding encoding = null, CultureInfo culture = null, string newLine = null)
	{
		if (table == null) throw new ArgumentNullException(nameof(table));
		if (path == null) throw new ArgumentNullException(nameof(path));
		// includeBom only shapes this default; a caller-supplied encoding decides its own
		// preamble.
		if (encoding == null) encoding = new UTF8Encoding(includeBom);
		if (culture == null) culture = CultureInfo.InvariantCulture;
		if (newLine == null) newLine = Environment.NewLine;

		// FileMode.Create overwrites an existing file, and FileShare.None keeps other handles out
		// until disposal, which also flushes the writer.
		using (var fs = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.None))
		using (var sw = new StreamWriter(fs, encoding))
		{
			if (includeHeaders)
			{
				for (int c = 0; c < table.Columns.Count; c++)
				{
					if (c > 0) sw.Write(delimiter);
					var name = table.Columns[c].ColumnName ?? string.Empty;
					sw.Write(QuoteIfNeeded(name, delimiter, quote));
				}
				sw.Write(newLine);
			}

			// With no rows only the header is written; with no columns each row is just a newline.
			foreach (DataRow row in table.Rows)
			{
				for (int c = 0; c < table.Columns.Count; c++)
				{
					if (c > 0) sw.Write(delimiter);
					string text = FormatValue(row[c], culture);
					sw.Write(QuoteIfNeeded(text, delimiter, quote));
				}
				sw.Write(newLine);
			}
		}
	}

	// Optional convenience: write to an existing Stream (e.g., HttpResponse.OutputStream)
	public static void SaveAsCsv(this DataTable table, Stream output, bool includeHeaders = true, char delimiter = ',', char quote = '"', Encoding encoding = null, CultureInfo culture = null, string newLine = null)
	{
		if (table == null) throw new ArgumentNullException(nameof(table));
		if (output == null) throw new ArgumentNullException(nameof(output));
		// Unlike the path overload, the default here writes no byte-order mark.
		if (encoding == null) encoding = new UTF8Encoding(false);
		if (culture == null) culture = CultureInfo.InvariantCulture;
		if (newLine == null) newLine = Environment.NewLine;

		// leaveOpen lets the caller keep using the stream after this writer is disposed.
		using (var sw = new StreamWriter(output, encoding, 1024, leaveOpen: true))
		{
			if (includeHeaders)
			{
				for (int c = 0; c < table.Columns.Count; c++)
				{
					if (c > 0) sw.Write(delimiter);
					var name = table.Columns[c].ColumnName ?? string.Empty;
					sw.Write(QuoteIfNeeded(name, delimiter, quote));
				}
				sw.Write(newLine);
			}

			foreach (DataRow row in table.Rows)
			{
				for (int c = 0; c < table.Columns.Count; c++)
				{
					if (c > 0) sw.Write(delimiter);
					string text = FormatValue(row[c], culture);
					sw.Write(QuoteIfNeeded(text, delimiter, quote));
				}
				sw.Write(newLine);
			}
			sw.Flush();
		}
	}

	private static string FormatValue(object value, IFormatProvider culture)
	{
		// Null and DBNull both become an empty field, so they read back the same as an empty
		// string.
		if (value == null || value == DBNull.Value) return string.Empty;
		// A null format gives the general format in the given culture, so 1.5 gives "1.5" in the
		// invariant culture but "1,5" in de-DE, which is then quoted when the delimiter is a
		// comma.
		if (value is IFormattable f) return f.ToString(null, culture);
		return value.ToString();
	}

	private static string QuoteIfNeeded(string s, char delimiter, char quote)
	{
		if (s == null) return string.Empty;
		// For example, with the defaults, a"b becomes "a""b", while plain text is returned
		// unchanged.
		bool mustQuote = s.IndexOf(delimiter) >= 0 || s.IndexOf(quote) >= 0 || s.IndexOf('\r') >= 0 || s.IndexOf('\n') >= 0;
		if (!mustQuote) return s;
		var escaped = s.Replace(quote.ToString(), new string(quote, 2));
		return quote + escaped + quote;
	}
}
