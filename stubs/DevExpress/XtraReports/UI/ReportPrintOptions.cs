// Stands in for DevExpress.XtraReports.UI.ReportPrintOptions (outside code that can't be had): whether a detail report prints without data, kept as set.
namespace DevExpress.XtraReports.UI
{
    public class ReportPrintOptions
    {
        public bool PrintOnEmptyDataSource { get; set; } = true;
    }
}
