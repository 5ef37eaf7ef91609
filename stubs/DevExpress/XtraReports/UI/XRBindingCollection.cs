// Stands in for DevExpress.XtraReports.UI.XRBindingCollection (outside code that can't be had): the data bindings of a report control.
namespace DevExpress.XtraReports.UI
{
    public class XRBindingCollection : System.Collections.ObjectModel.Collection<XRBinding>
    {
        public void AddRange(XRBinding[] bindings) { foreach (var b in bindings) Add(b); }

        /// <summary>Binds the property to the data member of the source (null: the report's).</summary>
        public void Add(string propertyName, object dataSource, string dataMember) { Add(new XRBinding(propertyName, dataSource, dataMember)); }
        /// <summary>The binding of a property (null when it has none).</summary>
        public XRBinding this[string propertyName] { get { foreach (var b in this) if (b.PropertyName == propertyName) return b; return null; } }
    }
}
