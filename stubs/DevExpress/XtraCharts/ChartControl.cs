// Stands in for DevExpress.XtraCharts.ChartControl (outside code that can't be had): a chart; keeps its series, titles,
// diagram and appearance as the code sets them (it draws nothing).
namespace DevExpress.XtraCharts
{
    public class ChartControl : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }

        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectHotTracked;
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectSelected;

        /// <summary>Raised when the chart's data source is set.</summary>
        public event System.EventHandler BoundDataChanged;

        /// <summary>The series the chart draws.</summary>
        public SeriesCollection Series { get; } = new SeriesCollection();
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        /// <summary>The diagram of the chart's series (an XY diagram, as for bar series).</summary>
        public Diagram Diagram { get; set; } = new XYDiagram();
        public string PaletteName { get; set; }
        public string AppearanceNameSerializable { get; set; }
        /// <summary>The name of the chart's appearance (the same setting as AppearanceNameSerializable).</summary>
        public string AppearanceName { get { return AppearanceNameSerializable; } set { AppearanceNameSerializable = value; } }
        public Legend Legend { get; } = new Legend();
        public SeriesBase SeriesTemplate { get; } = new SeriesBase();

        /// <summary>The series as the designer writes them: setting it replaces the chart's series.</summary>
        public Series[] SeriesSerializable
        {
            get { return Series.ToArray(); }
            set { Series.Clear(); if (value != null) Series.AddRange(value); }
        }
        private object dataSource;

        /// <summary>The chart's data; setting it raises BoundDataChanged.</summary>
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; BoundDataChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public RectangularBorder BorderOptions { get; } = new RectangularBorder();

        /// <summary>Reads the data source again (raises BoundDataChanged).</summary>
        public void RefreshData() { BoundDataChanged?.Invoke(this, System.EventArgs.Empty); }

        /// <summary>Writes the chart's series (name, view, argument and value members, summary) to an XML layout file.</summary>
        public void SaveToFile(string path)
        {
            var root = new System.Xml.Linq.XElement("ChartLayout");
            foreach (Series s in Series)
            {
                var e = new System.Xml.Linq.XElement("Series",
                    new System.Xml.Linq.XAttribute("Name", s.Name ?? ""),
                    new System.Xml.Linq.XAttribute("ViewType", s.ViewType.ToString()),
                    new System.Xml.Linq.XAttribute("ArgumentDataMember", s.ArgumentDataMember ?? ""),
                    new System.Xml.Linq.XAttribute("SummaryFunction", s.SummaryFunction ?? ""));
                foreach (string v in s.ValueDataMembers) e.Add(new System.Xml.Linq.XElement("Value", v));
                root.Add(e);
            }
            root.Save(path);
        }

        /// <summary>Replaces the chart's series by those of a layout file that SaveToFile wrote.</summary>
        public void LoadFromFile(string path)
        {
            var root = System.Xml.Linq.XElement.Load(path);
            Series.Clear();
            foreach (var e in root.Elements("Series"))
            {
                Series s = new Series((string)e.Attribute("Name"), (ViewType)System.Enum.Parse(typeof(ViewType), (string)e.Attribute("ViewType")));
                s.ArgumentDataMember = (string)e.Attribute("ArgumentDataMember");
                s.SummaryFunction = (string)e.Attribute("SummaryFunction");
                foreach (var v in e.Elements("Value")) s.ValueDataMembers.Add(v.Value);
                Series.Add(s);
            }
        }

        /// <summary>A new chart with the same series, diagram and data.</summary>
        public object Clone()
        {
            ChartControl c = new ChartControl { Diagram = Diagram, PaletteName = PaletteName, AppearanceNameSerializable = AppearanceNameSerializable };
            c.Series.AddRange(Series);
            c.dataSource = dataSource;
            return c;
        }

        /// <summary>The stand-in draws and prints no charts: no print preview.</summary>
        public bool IsPrintingAvailable { get { return false; } }

        public void ShowPrintPreview() { throw new System.NotSupportedException("The chart stand-in has no print preview."); }

        /// <summary>The chart as it shows on screen, as an image file.</summary>
        public void ExportToImage(string path, System.Drawing.Imaging.ImageFormat format)
        {
            using (var bmp = new System.Drawing.Bitmap(System.Math.Max(Width, 1), System.Math.Max(Height, 1)))
            {
                DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height));
                bmp.Save(path, format);
            }
        }

        /// <summary>The series' data (argument and values of the data source's rows) as an HTML table.</summary>
        public void ExportToHtml(string path) { System.IO.File.WriteAllText(path, DataHtml(), System.Text.Encoding.UTF8); }

        /// <summary>As ExportToHtml, as a web archive (one HTML part).</summary>
        public void ExportToMht(string path)
        {
            System.IO.File.WriteAllText(path, "MIME-Version: 1.0\r\nContent-Type: text/html; charset=\"utf-8\"\r\n\r\n" + DataHtml(), System.Text.Encoding.UTF8);
        }

        /// <summary>The series' data as a rich-text table (one line a row, cells by tabs).</summary>
        public void ExportToRtf(string path)
        {
            var sb = new System.Text.StringBuilder("{\\rtf1\\ansi ");
            foreach (string[] row in DataRows()) sb.Append(string.Join("\\tab ", System.Array.ConvertAll(row, Rtf))).Append("\\par ");
            System.IO.File.WriteAllText(path, sb.Append("}").ToString());
        }

        public void ExportToPdf(string path) { throw new System.NotSupportedException("The chart stand-in writes no PDF."); }
        public void ExportToXls(string path) { throw new System.NotSupportedException("The chart stand-in writes no Excel file."); }
        public void ExportToXlsx(string path) { throw new System.NotSupportedException("The chart stand-in writes no Excel file."); }

        private static string Rtf(string s) { return s.Replace("\\", "\\\\").Replace("{", "\\{").Replace("}", "\\}"); }

        // The header (argument and value members of the first series) and the data source's rows of those columns.
        private System.Collections.Generic.List<string[]> DataRows()
        {
            var rows = new System.Collections.Generic.List<string[]>();
            if (Series.Count == 0) return rows;
            var columns = new System.Collections.Generic.List<string> { Series[0].ArgumentDataMember ?? "" };
            columns.AddRange(Series[0].ValueDataMembers);
            rows.Add(columns.ToArray());
            System.Data.DataTable table = dataSource as System.Data.DataTable ?? (dataSource is System.Data.DataView ? ((System.Data.DataView)dataSource).ToTable() : null);
            if (table == null && dataSource is System.Data.DataSet && ((System.Data.DataSet)dataSource).Tables.Count > 0) table = ((System.Data.DataSet)dataSource).Tables[0];
            if (table == null) return rows;
            foreach (System.Data.DataRow r in table.Rows)
                rows.Add(columns.ConvertAll(c => table.Columns.Contains(c) ? System.Convert.ToString(r[c]) : "").ToArray());
            return rows;
        }

        private string DataHtml()
        {
            var sb = new System.Text.StringBuilder("<html><body><table border=\"1\">");
            foreach (string[] row in DataRows())
            {
                sb.Append("<tr>");
                foreach (string c in row) sb.Append("<td>").Append(System.Net.WebUtility.HtmlEncode(c)).Append("</td>");
                sb.Append("</tr>");
            }
            return sb.Append("</table></body></html>").ToString();
        }

    }
}
