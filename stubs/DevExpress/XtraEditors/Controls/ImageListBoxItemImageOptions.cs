// Stands in for DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions (outside code that can't be had): the
// image of an ImageListBoxItem, as set.
namespace DevExpress.XtraEditors.Controls
{
    public class ImageListBoxItemImageOptions
    {
        public System.Drawing.Image Image { get; set; }
        public int ImageIndex { get; set; } = -1;
    }
}
