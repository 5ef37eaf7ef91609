// Stands in for DevExpress.XtraBars.BarItemImageOptions (outside code that can't be had): a bar item's images, kept as set.
namespace DevExpress.XtraBars
{
    public class BarItemImageOptions
    {
        public System.Drawing.Image Image { get; set; }
        public System.Drawing.Image LargeImage { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
    }
}
