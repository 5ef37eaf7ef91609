// Stands in for DevExpress.XtraReports.UI.MultiColumn (outside code that can't be had): the columns a detail band prints its rows in, kept as set.
namespace DevExpress.XtraReports.UI
{
    public class MultiColumn
    {
        public int ColumnCount { get; set; } = 1;
        public float ColumnSpacing { get; set; }
        public float ColumnWidth { get; set; }
        public DevExpress.XtraPrinting.ColumnLayout Layout { get; set; }
        public MultiColumnMode Mode { get; set; }
    }
}
