// Stands in for DevExpress.XtraReports.UI.ColumnLayout (outside code that can't be had): the order rows fill a band's columns.
namespace DevExpress.XtraReports.UI
{
    public enum ColumnLayout
    {
        DownThenAcross,
        AcrossThenDown
    }
}
