// Stands in for DevExpress.XtraReports.UI.BandCollection (outside code that can't be had): the bands of a report;
// a band added here gets the report as its parent.
namespace DevExpress.XtraReports.UI
{
    public class BandCollection : System.Collections.ObjectModel.Collection<Band>
    {
        private readonly XRControl owner;

        public BandCollection() { }
        public BandCollection(XRControl owner) { this.owner = owner; }

        public void AddRange(Band[] bands) { foreach (var b in bands) Add(b); }

        protected override void InsertItem(int index, Band item)
        {
            if (item != null && owner != null) item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
