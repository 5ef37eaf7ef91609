// Stands in for DevExpress.XtraReports.UI.XtraReport (outside code that can't be had): a report: its bands, the
// data it prints and its settings (plain report engine). SaveLayout writes the report's name, the properties
// its class serializes (SerializeProperties) and its bands with their controls (kind, name, text, place and size,
// data bindings) to an XML file; LoadLayout reads them back (DeserializeProperties; the bands replace the report's).
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace DevExpress.XtraReports.UI
{
    public class XtraReport : XtraReportBase, System.ComponentModel.ISupportInitialize
    {
        public XtraReport() { }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }

        public object DataSource { get; set; }
        public string DataMember { get; set; }
        public string DisplayName { get; set; }
        public string FilterString { get; set; } = "";
        public string Version { get; set; }
        public DevExpress.XtraReports.ScriptLanguage ScriptLanguage { get; set; }
        public System.Drawing.Printing.Margins Margins { get; set; } = new System.Drawing.Printing.Margins(100, 100, 100, 100);
        public FormattingRuleSheet FormattingRuleSheet { get; } = new FormattingRuleSheet();
        private DevExpress.XtraPrinting.PrintingSystem printingSystem;

        /// <summary>The report's document: page count and exports of its data.</summary>
        public DevExpress.XtraPrinting.PrintingSystem PrintingSystem { get { return printingSystem ?? (printingSystem = new DevExpress.XtraPrinting.PrintingSystem { Source = () => Printed() }); } }

        /// <summary>The table the report prints: the data source's (its data member's, else its first) table.</summary>
        internal System.Data.DataTable DataTable()
        {
            System.Data.DataSet set = DataSource as System.Data.DataSet;
            if (set != null && set.Tables.Count > 0)
                return !string.IsNullOrEmpty(DataMember) && set.Tables.Contains(DataMember) ? set.Tables[DataMember] : set.Tables[0];
            return DataSource as System.Data.DataTable;
        }

        /// <summary>The rows the report prints: the columns of its data table that its detail band's controls show
        /// (their Text bindings, "TABLE.COLUMN" or "COLUMN", in the band's order), else all of them.</summary>
        internal System.Data.DataTable Printed()
        {
            System.Data.DataTable table = DataTable();
            Band detail = Bands[BandKind.Detail];
            if (table == null || detail == null) return table;
            var columns = new System.Collections.Generic.List<string>();
            foreach (XRControl c in Descendants(detail))
            {
                XRBinding binding = c.DataBindings["Text"];
                if (binding == null || string.IsNullOrEmpty(binding.DataMember)) continue;
                string column = binding.DataMember.StartsWith(table.TableName + ".") ? binding.DataMember.Substring(table.TableName.Length + 1) : binding.DataMember;
                if (table.Columns.Contains(column) && !columns.Contains(column)) columns.Add(column);
            }
            return columns.Count == 0 ? table : table.DefaultView.ToTable(false, columns.ToArray());
        }

        private static System.Collections.Generic.IEnumerable<XRControl> Descendants(XRControl parent)
        {
            foreach (XRControl c in parent.Controls)
            {
                yield return c;
                foreach (XRControl d in Descendants(c)) yield return d;
            }
        }

        public override XtraReport Report { get { return this; } }

        public bool Landscape { get; set; }

        /// <summary>The page width in hundredths of an inch: US Letter, turned when Landscape.</summary>
        public int PageWidth { get { return Landscape ? 1100 : 850; } }
        public int PageHeight { get { return Landscape ? 850 : 1100; } }

        /// <summary>The page width (as PageWidth).</summary>
        public float PageWidthF { get { return PageWidth; } }

        /// <summary>The paper size, as set (the stand-in's pages are US Letter).</summary>
        public DevExpress.Drawing.Printing.DXPaperKind PaperKind { get; set; } = DevExpress.Drawing.Printing.DXPaperKind.Letter;

        public XRWatermark Watermark { get; } = new XRWatermark();
        public WatermarkCollection Watermarks { get; } = new WatermarkCollection();
        public string ScriptsSource { get; set; } = "";
        public XRControlStyleSheet StyleSheet { get; } = new XRControlStyleSheet();
        public CalculatedFieldCollection CalculatedFields { get; } = new CalculatedFieldCollection();

        /// <summary>The pages CreateDocument made.</summary>
        public System.Collections.Generic.List<object> Pages { get; } = new System.Collections.Generic.List<object>();

        /// <summary>Builds the document: raises BeforePrint (where reports fetch their data) and lays the data
        /// table out as pages of 40 rows (one page when it has none).</summary>
        public void CreateDocument() { CreateDocument(true); }

        public void CreateDocument(bool buildPagesInBackground)
        {
            OnBeforePrint(new System.Drawing.Printing.PrintEventArgs());
            System.Data.DataTable table = DataTable();
            int rows = table == null ? 0 : table.Rows.Count;
            Pages.Clear();
            int count = System.Math.Max(1, (rows + 39) / 40);
            for (int i = 0; i < count; i++) Pages.Add(i + 1);
            PrintingSystem.PageCount = count;
        }

        /// <summary>Saves the layout (as SaveLayout).</summary>
        public void SaveLayoutToXml(string fileName) { SaveLayout(fileName); }

        protected virtual void SerializeProperties(DevExpress.XtraReports.Serialization.XRSerializer serializer) { }
        protected virtual void DeserializeProperties(DevExpress.XtraReports.Serialization.XRSerializer serializer) { }

        public void SaveLayout(string fileName)
        {
            var serializer = new DevExpress.XtraReports.Serialization.XRSerializer();
            SerializeProperties(serializer);
            var root = new XElement("XtraReportsLayout",
                new XAttribute("Name", Name ?? ""),
                new XAttribute("DisplayName", DisplayName ?? ""));
            foreach (var p in serializer.Values)
                root.Add(new XElement("Property", new XAttribute("Name", p.Key), new XAttribute("Value", p.Value)));
            foreach (Band band in Bands) root.Add(Layout(band));
            new XDocument(root).Save(fileName);
        }

        public void LoadLayout(string fileName)
        {
            var root = XDocument.Load(fileName).Root;
            Name = (string)root.Attribute("Name");
            DisplayName = (string)root.Attribute("DisplayName");
            var serializer = new DevExpress.XtraReports.Serialization.XRSerializer();
            foreach (var p in root.Elements("Property"))
                serializer.Values[(string)p.Attribute("Name")] = (string)p.Attribute("Value");
            DeserializeProperties(serializer);
            if (!root.Elements("Control").Any()) return;
            Bands.Clear();
            foreach (XElement band in root.Elements("Control")) { Band b = FromLayout(band) as Band; if (b != null) Bands.Add(b); }
        }

        /// <summary>A band or control as the layout keeps it: its type, name, text, place and size, a detail report's data
        /// member, its bindings, then its bands and controls.</summary>
        private static XElement Layout(XRControl control)
        {
            var e = new XElement("Control", new XAttribute("Type", control.GetType().FullName), new XAttribute("Name", control.Name ?? ""),
                new XAttribute("Bounds", string.Join(",", new[] { control.LeftF, control.TopF, control.WidthF, control.HeightF }.Select(f => f.ToString(CultureInfo.InvariantCulture)))));
            if (control.Text != null) e.Add(new XAttribute("Text", control.Text));
            DetailReportBand detail = control as DetailReportBand;
            if (detail != null && detail.DataMember != null) e.Add(new XAttribute("DataMember", detail.DataMember));
            foreach (XRBinding b in control.DataBindings)
                e.Add(new XElement("Binding", new XAttribute("Property", b.PropertyName ?? ""), new XAttribute("DataMember", b.DataMember ?? "")));
            if (detail != null) foreach (Band b in detail.Bands) e.Add(Layout(b));
            foreach (XRControl c in control.Controls) e.Add(Layout(c));
            return e;
        }

        /// <summary>The band or control a layout element describes (null for a type the stand-in has not).</summary>
        private static XRControl FromLayout(XElement e)
        {
            System.Type type = typeof(XtraReport).Assembly.GetType((string)e.Attribute("Type") ?? "");
            if (type == null || !typeof(XRControl).IsAssignableFrom(type) || type.GetConstructor(System.Type.EmptyTypes) == null) return null;
            var control = (XRControl)System.Activator.CreateInstance(type);
            control.Name = (string)e.Attribute("Name");
            if (e.Attribute("Text") != null) control.Text = (string)e.Attribute("Text");
            float[] bounds = ((string)e.Attribute("Bounds") ?? "0,0,0,0").Split(',').Select(f => float.Parse(f, CultureInfo.InvariantCulture)).ToArray();
            control.LocationFloat = new DevExpress.Utils.PointFloat(bounds[0], bounds[1]);
            control.SizeF = new System.Drawing.SizeF(bounds[2], bounds[3]);
            DetailReportBand detail = control as DetailReportBand;
            if (detail != null) detail.DataMember = (string)e.Attribute("DataMember");
            foreach (XElement b in e.Elements("Binding")) control.DataBindings.Add((string)b.Attribute("Property"), null, (string)b.Attribute("DataMember"));
            foreach (XElement child in e.Elements("Control"))
            {
                XRControl c = FromLayout(child);
                if (c == null) continue;
                if (detail != null && c is Band) detail.Bands.Add((Band)c); else control.Controls.Add(c);
            }
            return control;
        }

        /// <summary>Saves the layout (as SaveLayout to a file) to the stream.</summary>
        public void SaveLayout(System.IO.Stream stream)
        {
            string file = System.IO.Path.GetTempFileName();
            try
            {
                SaveLayout(file);
                byte[] bytes = System.IO.File.ReadAllBytes(file);
                stream.Write(bytes, 0, bytes.Length);
            }
            finally { System.IO.File.Delete(file); }
        }

        /// <summary>Saves the layout to the file; throwOnError False: a failure to write is passed over.</summary>
        public void SaveLayout(string fileName, bool throwOnError)
        {
            try { SaveLayout(fileName); }
            catch (System.Exception) { if (throwOnError) throw; }
        }

        /// <summary>Loads the layout (as LoadLayout) from the stream; throwOnError False: a layout that can't be read is passed over.</summary>
        public void LoadLayoutFromXml(System.IO.Stream stream, bool throwOnError)
        {
            string file = System.IO.Path.GetTempFileName();
            try
            {
                using (var copy = System.IO.File.Create(file)) stream.CopyTo(copy);
                LoadLayout(file);
            }
            catch (System.Exception) { if (throwOnError) throw; }
            finally { System.IO.File.Delete(file); }
        }
    }
}
