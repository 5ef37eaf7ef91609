// Stands in for DevExpress.XtraReports.UI.XRTableCellCollection (outside code that can't be had): the cells of a
// report table's row; a cell added here gets the row as its parent.
namespace DevExpress.XtraReports.UI
{
    public class XRTableCellCollection : System.Collections.ObjectModel.Collection<XRTableCell>
    {
        private readonly XRTableRow owner;

        public XRTableCellCollection(XRTableRow owner) { this.owner = owner; }

        protected override void InsertItem(int index, XRTableCell item)
        {
            if (item != null) item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
