// Stands in for DevExpress.XtraReports.Serialization.XRSerializer (outside code that can't be had): the writer and
// reader of a report's own properties in its saved layout (name and text value pairs).
using System.Collections.Generic;

namespace DevExpress.XtraReports.Serialization
{
    public class XRSerializer
    {
        internal readonly Dictionary<string, string> Values = new Dictionary<string, string>();

        public void SerializeString(string name, string val) { Values[name] = val ?? ""; }

        /// <summary>The value saved under name, or defaultVal when the layout holds none.</summary>
        public string DeserializeString(string name, string defaultVal)
        {
            string v;
            return Values.TryGetValue(name, out v) ? v : defaultVal;
        }
    }
}
