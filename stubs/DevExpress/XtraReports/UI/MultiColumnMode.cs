// Stands in for DevExpress.XtraReports.UI.MultiColumnMode (outside code that can't be had): how a band's rows are laid out in columns.
namespace DevExpress.XtraReports.UI
{
    public enum MultiColumnMode
    {
        None,
        UseColumnCount,
        UseColumnWidth
    }
}
