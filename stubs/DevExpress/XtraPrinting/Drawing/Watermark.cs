// Stands in for DevExpress.XtraPrinting.Drawing.Watermark (outside code that can't be had): what is drawn behind
// a document's pages (XRWatermark's text); a report's watermarks are known by their Id.
namespace DevExpress.XtraPrinting.Drawing
{
    public class Watermark
    {
        public string Id { get; set; }
    }
}
