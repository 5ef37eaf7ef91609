// Stands in for DevExpress.XtraBars.Ribbon.GalleryItemClickEventArgs (outside code that can't be had): the gallery item clicked.
namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItemClickEventArgs : System.EventArgs
    {
        public GalleryItemClickEventArgs(GalleryItem item) { Item = item; }

        public GalleryItem Item { get; }
    }
}
