// Stands in for DevExpress.XtraPrinting.Drawing.PageWatermark (outside code that can't be had): the text watermark of a page
namespace DevExpress.XtraPrinting.Drawing
{
    public class PageWatermark : Watermark
    {
        public string Text { get; set; } = "";
    }
}
