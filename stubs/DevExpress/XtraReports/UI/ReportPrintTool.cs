// Stands in for DevExpress.XtraReports.UI.ReportPrintTool (outside code that can't be had): the print and preview
// tool of a report.
namespace DevExpress.XtraReports.UI
{
    public class ReportPrintTool : System.IDisposable
    {
        public ReportPrintTool(XtraReport report) : this(report, true) { }
        public ReportPrintTool(XtraReport report, bool createDocument)
        {
            Report = report;
            if (createDocument && report != null) report.CreateDocument();
        }

        public XtraReport Report { get; }

        /// <summary>The report's document (its exports).</summary>
        public DevExpress.XtraPrinting.PrintingSystem PrintingSystem { get { return Report.PrintingSystem; } }

        /// <summary>Prints the report's rows, a line per row, on the default printer.</summary>
        public void Print() { Print(null); }

        /// <summary>Prints the report's rows, a line per row, on the printer named (the default where none is).</summary>
        public void Print(string printerName)
        {
            System.Data.DataTable table = Report.DataTable();
            var lines = new System.Collections.Generic.List<string>();
            if (table != null)
                foreach (System.Data.DataRow r in table.Rows) lines.Add(string.Join("  ", System.Array.ConvertAll(r.ItemArray, System.Convert.ToString)));
            int next = 0;
            using (var document = new System.Drawing.Printing.PrintDocument { DocumentName = Report.DisplayName ?? Report.Name ?? "Report" })
            {
                document.PrintPage += (sender, e) =>
                {
                    float y = e.MarginBounds.Top;
                    using (var font = new System.Drawing.Font("Arial", 9f))
                        while (next < lines.Count && y + font.Height <= e.MarginBounds.Bottom)
                        {
                            e.Graphics.DrawString(lines[next++], font, System.Drawing.Brushes.Black, e.MarginBounds.Left, y);
                            y += font.Height;
                        }
                    e.HasMorePages = next < lines.Count;
                };
                if (!string.IsNullOrEmpty(printerName)) document.PrinterSettings.PrinterName = printerName;
                document.Print();
            }
        }

        /// <summary>Asks for a printer in the print dialog and prints on it; returns whether it printed.</summary>
        public bool? PrintDialog()
        {
            using (var dialog = new System.Windows.Forms.PrintDialog { UseEXDialog = true })
            {
                if (dialog.ShowDialog() != System.Windows.Forms.DialogResult.OK) return false;
                Print();
                return true;
            }
        }

        /// <summary>Releases the tool (the stand-in holds nothing).</summary>
        public void Dispose() { }
    }
}
