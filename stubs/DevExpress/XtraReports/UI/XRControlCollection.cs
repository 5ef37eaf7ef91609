// Stands in for DevExpress.XtraReports.UI.XRControlCollection (outside code that can't be had): the controls a
// report control holds; a control added here gets the holder as its parent.
namespace DevExpress.XtraReports.UI
{
    public class XRControlCollection : System.Collections.ObjectModel.Collection<XRControl>
    {
        private readonly XRControl owner;

        public XRControlCollection() { }
        public XRControlCollection(XRControl owner) { this.owner = owner; }

        public void AddRange(XRControl[] controls) { foreach (var c in controls) Add(c); }

        protected override void InsertItem(int index, XRControl item)
        {
            if (item != null && owner != null) item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
