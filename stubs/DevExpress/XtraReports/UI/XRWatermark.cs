// Stands in for DevExpress.XtraReports.UI.XRWatermark (outside code that can't be had): a report's watermark text, kept as set.
namespace DevExpress.XtraReports.UI
{
    public class XRWatermark : DevExpress.XtraPrinting.Drawing.PageWatermark
    {
    }
}
