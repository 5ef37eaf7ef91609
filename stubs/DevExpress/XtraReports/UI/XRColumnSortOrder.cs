// Stands in for DevExpress.XtraReports.UI.XRColumnSortOrder (outside code that can't be had): the order a group or sort field sorts by.
namespace DevExpress.XtraReports.UI
{
    public enum XRColumnSortOrder
    {
        None,
        Ascending,
        Descending
    }
}
