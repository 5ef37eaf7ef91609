// Stands in for DevExpress.XtraPdfViewer.Bars.PdfZoomRibbonPageGroup (outside code that can't be had): a group of the PDF viewer's ribbon page.
namespace DevExpress.XtraPdfViewer.Bars
{
    public class PdfZoomRibbonPageGroup : DevExpress.XtraBars.Ribbon.RibbonPageGroup
    {
        public DevExpress.XtraBars.Commands.Ribbon.ShowCaptionButtonMode ShowCaptionButtonMode { get; set; }

        public DevExpress.XtraBars.Ribbon.RibbonPageGroupState State { get; set; }
    }
}
