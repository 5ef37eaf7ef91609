// Stands in for DevExpress.XtraReports.UI.XtraReportBase (outside code that can't be had): a report, or a part of one, made of bands
namespace DevExpress.XtraReports.UI
{
    public class XtraReportBase : Band
    {
        public XtraReportBase() { Bands = new BandCollection(this); }

        public BandCollection Bands { get; }
    }
}
