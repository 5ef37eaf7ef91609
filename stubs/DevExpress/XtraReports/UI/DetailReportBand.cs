// Stands in for DevExpress.XtraReports.UI.DetailReportBand (outside code that can't be had): a band holding a detail report of a related table.
namespace DevExpress.XtraReports.UI
{
    public class DetailReportBand : Band
    {
        public string DataMember { get; set; }

        /// <summary>The data the detail report prints (its DataMember names the table in it).</summary>
        public object DataSource { get; set; }
        public ReportPrintOptions ReportPrintOptions { get; } = new ReportPrintOptions();
        public BandCollection Bands { get; } = new BandCollection();

        /// <summary>Whether the band prints when its data member has no rows.</summary>
        public bool PrintOnEmptyDataSource { get; set; } = true;
    }
}
