// Stands in for DevExpress.XtraReports.UI.DetailReportBand (outside code that can't be had): a band holding a detail report of a related table.
namespace DevExpress.XtraReports.UI
{
    public class DetailReportBand : Band
    {
        public string DataMember { get; set; }
        public ReportPrintOptions ReportPrintOptions { get; } = new ReportPrintOptions();
        public BandCollection Bands { get; } = new BandCollection();
    }
}
