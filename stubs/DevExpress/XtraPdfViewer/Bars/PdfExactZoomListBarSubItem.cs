// Stands in for DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem (outside code that can't be had): a command item of the PDF viewer's ribbon, a bar item
// whose sub menu lists the zoom items.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfExactZoomListBarSubItem : DevExpress.XtraBars.BarButtonItem
    {
        /// <summary>The items of its sub menu, in order.</summary>
        public System.Collections.Generic.List<DevExpress.XtraBars.LinkPersistInfo> LinksPersistInfo { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.LinkPersistInfo>();

        public DevExpress.XtraBars.BarItemPaintStyle PaintStyle { get; set; }
    }
}
