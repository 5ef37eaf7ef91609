// Stands in for DevExpress.XtraPrinting.PrintingSystem (outside code that can't be had): the pages a report made when it was printed.
namespace DevExpress.XtraPrinting
{
    public class PrintingSystem
    {
        public int PageCount { get; set; }
        public bool ShowMarginsWarning { get; set; } = true;
        public bool ShowPrintStatusDialog { get; set; } = true;

        /// <summary>The rows the document holds (the report's data table).</summary>
        internal System.Func<System.Data.DataTable> Source { get; set; }

        private System.Data.DataTable Table() { return Source == null ? null : Source(); }

        /// <summary>The rows as delimited text: a header line of the column names, then a line per row.</summary>
        public void ExportToCsv(string path, CsvExportOptions options) { WriteDelimited(path, options.Separator, options.QuoteStringsWithSeparators, options.Encoding); }
        public void ExportToText(string path, TextExportOptions options) { WriteDelimited(path, options.Separator, options.QuoteStringsWithSeparators, options.Encoding); }

        /// <summary>The rows as an HTML table.</summary>
        public void ExportToHtml(string path, HtmlExportOptions options) { System.IO.File.WriteAllText(path, Html(options.Title), System.Text.Encoding.UTF8); }

        /// <summary>The rows as a single-part MHT (MIME) file holding the HTML table.</summary>
        public void ExportToMht(string path, MhtExportOptions options)
        {
            System.IO.File.WriteAllText(path, "MIME-Version: 1.0\r\nContent-Type: text/html; charset=\"utf-8\"\r\n\r\n" + Html(options.Title), System.Text.Encoding.UTF8);
        }

        /// <summary>The rows as an RTF document, a line per row with tab-separated values.</summary>
        public void ExportToRtf(string path, RtfExportOptions options)
        {
            var rtf = new System.Text.StringBuilder("{\\rtf1\\ansi ");
            foreach (string line in Lines("\t", false)) rtf.Append(Escape(line)).Append("\\par ");
            rtf.Append("}");
            System.IO.File.WriteAllText(path, rtf.ToString(), System.Text.Encoding.ASCII);
        }

        // PDF, Excel and image rendering are outside the stand-in.
        public void ExportToPdf(string path, PdfExportOptions options) { throw new System.NotSupportedException("The report stand-in does not render PDF."); }
        public void ExportToXls(string path, XlsExportOptions options) { throw new System.NotSupportedException("The report stand-in does not render XLS."); }
        public void ExportToXlsx(string path, XlsxExportOptions options) { throw new System.NotSupportedException("The report stand-in does not render XLSX."); }
        public void ExportToImage(string path, ImageExportOptions options) { throw new System.NotSupportedException("The report stand-in does not render images."); }

        private void WriteDelimited(string path, string separator, bool quote, System.Text.Encoding encoding)
        {
            System.IO.File.WriteAllLines(path, Lines(string.IsNullOrEmpty(separator) ? "," : separator, quote), encoding ?? System.Text.Encoding.UTF8);
        }

        internal System.Collections.Generic.List<string> Lines(string separator, bool quote)
        {
            var lines = new System.Collections.Generic.List<string>();
            System.Data.DataTable t = Table();
            if (t == null) return lines;
            var cells = new System.Collections.Generic.List<string>();
            foreach (System.Data.DataColumn c in t.Columns) cells.Add(Cell(c.ColumnName, separator, quote));
            lines.Add(string.Join(separator, cells));
            foreach (System.Data.DataRow r in t.Rows)
            {
                cells.Clear();
                foreach (System.Data.DataColumn c in t.Columns) cells.Add(Cell(System.Convert.ToString(r[c]), separator, quote));
                lines.Add(string.Join(separator, cells));
            }
            return lines;
        }

        private static string Cell(string value, string separator, bool quote)
        {
            if (quote && value.Contains(separator)) return "\"" + value.Replace("\"", "\"\"") + "\"";
            return value;
        }

        private string Html(string title)
        {
            var html = new System.Text.StringBuilder("<html><head><title>" + System.Net.WebUtility.HtmlEncode(title ?? "") + "</title></head><body><table>");
            System.Data.DataTable t = Table();
            if (t != null)
            {
                html.Append("<tr>");
                foreach (System.Data.DataColumn c in t.Columns) html.Append("<th>").Append(System.Net.WebUtility.HtmlEncode(c.ColumnName)).Append("</th>");
                html.Append("</tr>");
                foreach (System.Data.DataRow r in t.Rows)
                {
                    html.Append("<tr>");
                    foreach (System.Data.DataColumn c in t.Columns) html.Append("<td>").Append(System.Net.WebUtility.HtmlEncode(System.Convert.ToString(r[c]))).Append("</td>");
                    html.Append("</tr>");
                }
            }
            return html.Append("</table></body></html>").ToString();
        }

        private static string Escape(string text) { return text.Replace("\\", "\\\\").Replace("{", "\\{").Replace("}", "\\}").Replace("\t", "\\tab "); }

        private readonly System.Collections.Generic.Dictionary<PrintingSystemCommand, CommandVisibility> commandVisibility = new System.Collections.Generic.Dictionary<PrintingSystemCommand, CommandVisibility>();

        /// <summary>Raised as printing of the document starts.</summary>
        public event System.EventHandler<PrintDocumentEventArgs> StartPrint;

        /// <summary>Where the preview shows the command (All unless set).</summary>
        public void SetCommandVisibility(PrintingSystemCommand command, CommandVisibility visibility) { commandVisibility[command] = visibility; }

        public CommandVisibility GetCommandVisibility(PrintingSystemCommand command)
        {
            CommandVisibility v;
            return commandVisibility.TryGetValue(command, out v) ? v : CommandVisibility.All;
        }

        /// <summary>The document's pages, with the bricks drawn on them.</summary>
        public Document Document { get; } = new Document();

        internal void OnStartPrint(PrintDocumentEventArgs e) { StartPrint?.Invoke(this, e); }
    }
}
