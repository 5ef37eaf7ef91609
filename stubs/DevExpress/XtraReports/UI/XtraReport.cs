// Stands in for DevExpress.XtraReports.UI.XtraReport (outside code that can't be had): a report: its bands, the
// data it prints and its settings (plain report engine). SaveLayout writes the report's name and the properties
// its class serializes (SerializeProperties) to an XML file; LoadLayout reads them back (DeserializeProperties).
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
        public DevExpress.XtraPrinting.PrintingSystem PrintingSystem { get { return printingSystem ?? (printingSystem = new DevExpress.XtraPrinting.PrintingSystem { Source = () => DataTable() }); } }

        /// <summary>The table the report prints: the data source's (its data member's, else its first) table.</summary>
        internal System.Data.DataTable DataTable()
        {
            System.Data.DataSet set = DataSource as System.Data.DataSet;
            if (set != null && set.Tables.Count > 0)
                return !string.IsNullOrEmpty(DataMember) && set.Tables.Contains(DataMember) ? set.Tables[DataMember] : set.Tables[0];
            return DataSource as System.Data.DataTable;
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
