// Stands in for DevExpress.XtraReports.UI.XtraReport (outside code that can't be had): a report: its bands, the
// data it prints and its settings (plain report engine). SaveLayout writes the report's name and the properties
// its class serializes (SerializeProperties) to an XML file; LoadLayout reads them back (DeserializeProperties).
using System.Xml.Linq;

namespace DevExpress.XtraReports.UI
{
    public class XtraReport : Band
    {
        public XtraReport() { Bands = new BandCollection(this); }

        public BandCollection Bands { get; }
        public object DataSource { get; set; }
        public string DataMember { get; set; }
        public string DisplayName { get; set; }
        public string FilterString { get; set; } = "";
        public string Version { get; set; }
        public DevExpress.XtraReports.ScriptLanguage ScriptLanguage { get; set; }
        public System.Drawing.Printing.Margins Margins { get; set; } = new System.Drawing.Printing.Margins(100, 100, 100, 100);
        public FormattingRuleSheet FormattingRuleSheet { get; } = new FormattingRuleSheet();
        public DevExpress.XtraPrinting.PrintingSystem PrintingSystem { get; } = new DevExpress.XtraPrinting.PrintingSystem();

        public override XtraReport Report { get { return this; } }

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
    }
}
