// Stands in for DevExpress.XtraGauges.Win.GaugeControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraGauges.Win
{
    public class GaugeControl : System.Windows.Forms.Control
    {
        /// <summary>The gauges the control shows.</summary>
        public DevExpress.XtraGauges.Base.GaugeCollection Gauges { get; } = new DevExpress.XtraGauges.Base.GaugeCollection();

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        /// <summary>Saves the gauges (name, bounds, and each scale's range and value) as XML.</summary>
        public void SaveLayoutToXml(string fileName)
        {
            var root = new System.Xml.Linq.XElement("GaugeLayout");
            foreach (DevExpress.XtraGauges.Base.IGauge g in Gauges)
            {
                var gauge = new System.Xml.Linq.XElement("Gauge", new System.Xml.Linq.XAttribute("Name", g.Name ?? ""));
                var circular = g as DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge;
                if (circular != null)
                    foreach (var s in circular.Scales)
                        gauge.Add(new System.Xml.Linq.XElement("Scale", new System.Xml.Linq.XAttribute("Name", s.Name ?? ""),
                            new System.Xml.Linq.XAttribute("MinValue", s.MinValue), new System.Xml.Linq.XAttribute("MaxValue", s.MaxValue), new System.Xml.Linq.XAttribute("Value", s.Value)));
                root.Add(gauge);
            }
            new System.Xml.Linq.XDocument(root).Save(fileName);
        }

        /// <summary>Reads back what SaveLayoutToXml wrote, into the gauges and scales of the same names.</summary>
        public void RestoreLayoutFromXml(string fileName)
        {
            using (var stream = System.IO.File.OpenRead(fileName)) RestoreLayoutFromStream(stream);
        }

        /// <summary>As RestoreLayoutFromXml, from a stream.</summary>
        public void RestoreLayoutFromStream(System.IO.Stream stream)
        {
            var root = System.Xml.Linq.XDocument.Load(stream).Root;
            foreach (DevExpress.XtraGauges.Base.IGauge g in Gauges)
            {
                var circular = g as DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge;
                if (circular == null) continue;
                foreach (var gauge in root.Elements("Gauge"))
                {
                    if ((string)gauge.Attribute("Name") != (g.Name ?? "")) continue;
                    foreach (var s in circular.Scales)
                        foreach (var scale in gauge.Elements("Scale"))
                            if ((string)scale.Attribute("Name") == (s.Name ?? ""))
                            {
                                s.MinValue = (float)scale.Attribute("MinValue");
                                s.MaxValue = (float)scale.Attribute("MaxValue");
                                s.Value = (float)scale.Attribute("Value");
                            }
                }
            }
        }
    }
}
