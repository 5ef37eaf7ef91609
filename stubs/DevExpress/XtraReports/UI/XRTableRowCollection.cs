// Stands in for DevExpress.XtraReports.UI.XRTableRowCollection (outside code that can't be had): the rows of a
// report table; a row added here gets the table as its parent.
namespace DevExpress.XtraReports.UI
{
    public class XRTableRowCollection : System.Collections.ObjectModel.Collection<XRTableRow>
    {
        private readonly XRTable owner;

        public XRTableRowCollection(XRTable owner) { this.owner = owner; }

        protected override void InsertItem(int index, XRTableRow item)
        {
            if (item != null) item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
