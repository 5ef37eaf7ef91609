// Stands in for DevExpress.XtraTab.XtraTabPageImageOptions (outside code that can't be had): a page header's image (kept).
namespace DevExpress.XtraTab
{
    public class XtraTabPageImageOptions
    {
        public System.Drawing.Image Image { get; set; }
    }
}
