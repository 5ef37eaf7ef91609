// Stands in for DevExpress.XtraReports.UI.XRPageInfo (outside code that can't be had): a page number or date on a report.
namespace DevExpress.XtraReports.UI
{
    public class XRPageInfo : XRControl
    {
        public DevExpress.XtraPrinting.PageInfo PageInfo { get; set; }
        public string Format { get; set; }
    }
}
