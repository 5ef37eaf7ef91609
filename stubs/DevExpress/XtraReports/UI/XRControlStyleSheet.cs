// Stands in for DevExpress.XtraReports.UI.XRControlStyleSheet (outside code that can't be had): the styles of a report, by name.
namespace DevExpress.XtraReports.UI
{
    public class XRControlStyleSheet : System.Collections.ObjectModel.Collection<XRControlStyle>
    {
        public void AddRange(XRControlStyle[] styles) { foreach (var s in styles) Add(s); }
        public XRControlStyle this[string name] { get { foreach (var s in this) if (s.Name == name) return s; return null; } }
    }
}
